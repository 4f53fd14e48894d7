/*
 * Emits NF-e documents and registers correction-letter events through the SEFAZ client aliased as
 * NFeController, turning each response into a RetEventos. EmissaoNF validates the request XML
 * against the XSD and sends it through the normal or the contingency channel. When a lot is only
 * received, it polls ConsultarRecibo with growing waits until a processed result appears.
 * EmissaoNFAssincrono stops after the send and hands the receipt back instead. Processed results
 * go to TratarRetorno104, which joins the sent NF-e with its protocol into one proc document.
 * CartaCorrecao builds and signs an event lot through getXMLCartaCorrecao, then pairs the sent
 * event with the returned one in the same way.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Xml;
using NFeManager.Integracao.Models.Enums;
using NFeManager.Integracao.Models;
using NFeManager.API.Controllers;
using NFeManager.API.Models;
using NFeManager.API.Models.XSD4;
using NFeManager.Integracao.Models.XSD4;

namespace NFeManager.Integracao.Controllers.Services
{
    // NFeController here is 016's SEFAZ client, not this part's facade of the same name.
    using NFeController = NFeManager.API.Controllers.NFeController;
    internal partial class NFe_400 : Abstraction.NF_Abstracao
    {
        /// <summary>
        /// Registers a correction letter. Only a send status of 128 leads to reading the per-event
        /// result; any other status becomes a single error carrying the send's own code and reason.
        /// </summary>
        public override RetEventos CartaCorrecao(ReqCartaCorrecao Correcao)
        {
            NFeController _NFe = new NFeController(_config);

            XmlNode xmlEvento = getXMLCartaCorrecao(Correcao);

            NFeRetornoModel retorno = _NFe.NFe4_RegistrarEvento(xmlEvento);

            RetEventos retCorrecao = new RetEventos();

            if (retorno.cStat == "128")
            {
                TRetEnvEvento retProcEvento = new TRetEnvEvento();
                // The response is deserialized into TRetEnvEvento. Only the first retEvento is
                // read, because the lot built by getXMLCartaCorrecao holds exactly one event.
                retProcEvento = (TRetEnvEvento)XmlController.CreateObject(retorno.respXML.OuterXml, retProcEvento);
                string codEvento = retProcEvento.retEvento.FirstOrDefault().infEvento.cStat;

                TProcEvento combinacao = new TProcEvento();
                TEnvEvento enviEvento = new TEnvEvento();
                // The sent lot is read back from the signed XML, so the proc document pairs the
                // event exactly as signed, signature included, with the reply and with the
                // envelope's versao.
                enviEvento = (TEnvEvento)XmlController.CreateObject(xmlEvento.OuterXml, enviEvento);
                combinacao.evento = enviEvento.evento.FirstOrDefault();
                combinacao.retEvento = retProcEvento.retEvento.FirstOrDefault();
                combinacao.versao = enviEvento.versao;
                XmlDocument xmlProcEvento = XmlController.CreateXmlDoc(combinacao, true, false);
                #region 135|136 Evento registrado e vinculado a NFe|Evento de Lote relativo a uma NFe
                // Only 135 and 136 fill the success fields. The proc XML built above is attached
                // only in this branch, and the access key has its NFe prefix stripped.
                if (codEvento == "135" || codEvento == "136")
                {
                    retCorrecao.CodigoSucesso = retProcEvento.retEvento.FirstOrDefault().infEvento.cStat;
                    retCorrecao.MensagemSucesso = retProcEvento.retEvento.FirstOrDefault().infEvento.xMotivo;
                    retCorrecao.XMLRetornoSucesso = xmlProcEvento;
                    retCorrecao.ChaveAcesso = retProcEvento.retEvento.FirstOrDefault().infEvento.chNFe.Replace("NFe", "");
                    // dhRegEvento and nSeqEvento arrive as strings and are converted here; a value
                    // that does not parse makes Convert throw out of this method.
                    retCorrecao.DataHoraRetornoSucesso = System.Convert.ToDateTime(retProcEvento.retEvento.FirstOrDefault().infEvento.dhRegEvento);
                    retCorrecao.ProtocoloRetorno = retProcEvento.retEvento.FirstOrDefault().infEvento.nProt;
                    retCorrecao.CodigoEvento = retProcEvento.retEvento.FirstOrDefault().infEvento.tpEvento;
                    retCorrecao.SequenciaEvento = Convert.ToInt32(retProcEvento.retEvento.FirstOrDefault().infEvento.nSeqEvento);
                }
                #endregion
                else
                {
                    retCorrecao.Autorizado = false;
                    // Any other event status is reported from the event itself, not from the
                    // lot-level 128.
                    retCorrecao.ListaErros.Add(new Erro() { Codigo = retProcEvento.retEvento.FirstOrDefault().infEvento.cStat, Descricao = retProcEvento.retEvento.FirstOrDefault().infEvento.xMotivo });
                }
            }
            else
            {
                retCorrecao.Autorizado = false;
                retCorrecao.ListaErros.Add(new Erro() { Codigo = retorno.cStat, Descricao = retorno.xMotivo });
            }

            return retCorrecao;
        }

        /// <summary>
        /// Builds the event lot XML for a correction letter and returns it already signed. The
        /// access key supplies the state code from its first two characters and the emitter CNPJ
        /// from the fourteen characters starting at index 6, so a key shorter than 20 characters
        /// makes Substring throw.
        /// </summary>
        private XmlNode getXMLCartaCorrecao(ReqCartaCorrecao Correcao)
        {

            string chave = Correcao.ChaveAcesso;
            string uf = chave.Substring(0, 2);
            string cnpj = chave.Substring(6, 14);

            string codigoEvento = "110110";
            string versao = "1.00";

            TEnvEvento combinacao = new TEnvEvento();
            combinacao.idLote = "1";
            combinacao.versao = versao;


            TEvento evento = new TEvento();
            evento.versao = versao;
            evento.infEvento = new TEventoInfEvento();
            // The event Id joins ID, the event code, the full key and the sequence padded to two
            // digits. Sequence 3 gives ID110110 followed by the key and 03, and this same Id is
            // the reference the signature later targets.
            evento.infEvento.Id = "ID" + codigoEvento + chave + Correcao.SequencialEvento.ToString("00");
            // The two-digit state code is looked up by value in TCOrgaoIBGE, and the environment
            // is looked up from the configuration the same way.
            evento.infEvento.cOrgao = (TCOrgaoIBGE)XmlController.getEnum(typeof(TCOrgaoIBGE), uf);
            evento.infEvento.tpAmb = (TAmb)XmlController.getEnum(typeof(TAmb), _config.tpAmb);
            evento.infEvento.ItemElementName = ItemChoiceType9.CNPJ;
            evento.infEvento.Item = cnpj;
            evento.infEvento.chNFe = chave;
            // Local time is written with its offset by the zzz specifier, so a zone three hours
            // behind UTC ends in -03:00.
            evento.infEvento.dhEvento = DateTime.Now.ToString("yyyy-MM-ddTHH:mm:sszzz");
            evento.infEvento.tpEvento = codigoEvento;
            evento.infEvento.nSeqEvento = Correcao.SequencialEvento.ToString();
            evento.infEvento.verEvento = versao;
            // detEvento has no typed fields here. Its versao attribute and three child elements
            // are built by hand in the portal namespace and stored in AnyAttr and Any, in the
            // order descEvento, xCorrecao, xCondUso.
            evento.infEvento.detEvento = new TEventoInfEventoDetEvento();

            XmlDocument xDoc = new XmlDocument();
            List<XmlElement> list = new List<XmlElement>();
            List<XmlAttribute> listAtr = new List<XmlAttribute>();

            XmlAttribute atributoVersao = xDoc.CreateAttribute("versao");
            atributoVersao.Value = versao;
            listAtr.Add(atributoVersao);


            XmlElement descEvento = xDoc.CreateElement("descEvento", "http://www.portalfiscal.inf.br/nfe");
            descEvento.InnerText = "Carta de Correcao";

            XmlElement xCorrigida = xDoc.CreateElement("xCorrecao", "http://www.portalfiscal.inf.br/nfe");
            // The correction text is trimmed; apart from that it is sent as given, with no length
            // check in this method.
            xCorrigida.InnerText = Correcao.CartaDeCorrecao.Trim();

            XmlElement condicionante = xDoc.CreateElement("xCondUso", "http://www.portalfiscal.inf.br/nfe");
            condicionante.InnerText = "A Carta de Correcao e disciplinada pelo paragrafo 1o-A do art. 7o do Convenio S/N, de 15 de dezembro de 1970 e pode ser utilizada para regularizacao de erro ocorrido na emissao de documento fiscal, desde que o erro nao esteja relacionado com: I - as variaveis que determinam o valor do imposto tais como: base de calculo, aliquota, diferenca de preco, quantidade, valor da operacao ou da prestacao; II - a correcao de dados cadastrais que implique mudanca do remetente ou do destinatario; III - a data de emissao ou de saida.";

            list.Add(descEvento);
            list.Add(xCorrigida);
            list.Add(condicionante);

            evento.infEvento.detEvento.AnyAttr = listAtr.ToArray();
            evento.infEvento.detEvento.Any = list.ToArray();

            List<TEvento> eventos = new List<TEvento>();
            eventos.Add(evento);
            combinacao.evento = eventos.ToArray();

            // This first serialization is unsigned and exists only to be signed.
            var xmlEvento = XmlController.CreateXmlDoc(combinacao, true, false);

            //Assinar tag
            string id = "#" + evento.infEvento.Id;

            // The certificate is loaded from the configured source, type and password on every
            // call.
            var certificado = new CertificadoController().getCertificado(_config.Certificado, _config.CertificadoTipo, _config.CertificadoSenha, true);
            // AssinarXml signs the node referenced by the Id. The resulting signature is
            // deserialized into SignatureType and attached to the same evento object.
            evento.Signature = (SignatureType)XmlController.CreateObject(XmlController.AssinarXml(xmlEvento, id, certificado).OuterXml, new SignatureType());

            eventos = new List<TEvento>();
            eventos.Add(evento);
            combinacao.evento = eventos.ToArray();
            // The lot is serialized a second time so that the returned XML contains the event
            // together with its Signature element.
            return XmlController.CreateXmlDoc(combinacao, true, false);
        }

        /// <summary>
        /// Sends an NF-e and waits in this thread for the final result. XSD errors stop it before
        /// any network call, with the prefix Rejeição: removed from each message. EnvioSincrono is
        /// only passed to getXmlEnviarNFe; the flow below handles both an immediate 104 and a 103
        /// receipt.
        /// </summary>
        public override RetEventos EmissaoNF(ReqNotaFiscal nf, bool EnvioSincrono = true)
        {
            var _NFe = new NFeController(_config);
            var retorno = new RetEventos();

            var reqXML = getXmlEnviarNFe(nf, EnvioSincrono);
            retorno.XmlRequisicao = reqXML;

            var errosXsd = XmlController.ValidarXml(reqXML, LocalXSD + enviNFeXSD);
            if (errosXsd.Count > 0)
            {
                foreach (string err in errosXsd)
                    retorno.ListaErros.Add(new Erro { Codigo = "XSD", Descricao = err.Replace("Rejeição: ", "") });

                retorno.Autorizado = false;
                return retorno;
            }

            // Recorded so that every later receipt query goes to the same channel, contingency or
            // normal, that received the lot.
            var emContingencia = false;
            NFeRetornoModel retFe;
            // Any TipoEmissao other than Emissao1 is sent through the contingency channel.
            if (nf.TipoEmissao == enumTipoEmissao.Emissao1)
                retFe = _NFe.NFe4_Enviar(reqXML);
            else
            {
                retFe = _NFe.NFe4_EnviarContingencia(reqXML);
                emContingencia = true;
            }

            if (retFe.cStat == "103") // 103-Lote recebido com sucesso
            {
                var retornoReq = new TRetEnviNFe();
                retornoReq = (TRetEnviNFe)XmlController.CreateObject(retFe.respXML.OuterXml, retornoReq);

                var infReqRetorno = new TRetEnviNFeInfRec();
                infReqRetorno = (TRetEnviNFeInfRec)retornoReq.Item;

                var numeroRecibo = infReqRetorno.nRec;
                // tMed is treated as seconds by the waits below; a non-numeric value makes
                // Convert.ToInt32 throw.
                var tempoConsultaAssincrono = Convert.ToInt32(infReqRetorno.tMed);

                // The first wait is tMed seconds plus 100 ms, so tMed 1 sleeps 1100 ms before the
                // first receipt query.
                System.Threading.Thread.Sleep(tempoConsultaAssincrono * 1000 + 100);
                var retornoRecibo = ConsultarRecibo(numeroRecibo, emContingencia);

                // ConsultarRecibo reports the lot status in CodigoSucesso. A 104 hands the stored
                // receipt XML to TratarRetorno104.
                if (retornoRecibo.CodigoSucesso == "104")
                {
                    //Tratar Retorno 104
                    return TratarRetorno104(reqXML, retornoRecibo.XMLRetornoSucesso);
                }
                else if (retornoRecibo.CodigoSucesso == "105" || retornoRecibo.CodigoSucesso == "103")
                {
                    // While the status stays 103 or 105, polling waits tMed times 2 seconds and
                    // then up to fifteen more times at tMed times 2.5 seconds, for at most
                    // seventeen receipt queries. With tMed 1 the worst case sleeps 1.1 + 2 + 37.5
                    // = 40.6 seconds; with tMed 0 it barely waits.
                    System.Threading.Thread.Sleep(tempoConsultaAssincrono * 2000);
                    var segundoRetorno = ConsultarRecibo(numeroRecibo, emContingencia);
                    if (segundoRetorno.CodigoSucesso == "103" || segundoRetorno.CodigoSucesso == "105")
                    {
                        System.Threading.Thread.Sleep(tempoConsultaAssincrono * 2500);
                        segundoRetorno = ConsultarRecibo(numeroRecibo, emContingencia);
                    }

                    if (segundoRetorno.CodigoSucesso == "103" || segundoRetorno.CodigoSucesso == "105")
                    {
                        System.Threading.Thread.Sleep(tempoConsultaAssincrono * 2500);
                        segundoRetorno = ConsultarRecibo(numeroRecibo, emContingencia);
                    }

                    if (segundoRetorno.CodigoSucesso == "103" || segundoRetorno.CodigoSucesso == "105")
                    {
                        System.Threading.Thread.Sleep(tempoConsultaAssincrono * 2500);
                        segundoRetorno = ConsultarRecibo(numeroRecibo, emContingencia);
                    }

                    if (segundoRetorno.CodigoSucesso == "103" || segundoRetorno.CodigoSucesso == "105")
                    {
                        System.Threading.Thread.Sleep(tempoConsultaAssincrono * 2500);
                        segundoRetorno = ConsultarRecibo(numeroRecibo, emContingencia);
                    }

                    if (segundoRetorno.CodigoSucesso == "103" || segundoRetorno.CodigoSucesso == "105")
                    {
                        System.Threading.Thread.Sleep(tempoConsultaAssincrono * 2500);
                        segundoRetorno = ConsultarRecibo(numeroRecibo, emContingencia);
                    }

                    if (segundoRetorno.CodigoSucesso == "103" || segundoRetorno.CodigoSucesso == "105")
                    {
                        System.Threading.Thread.Sleep(tempoConsultaAssincrono * 2500);
                        segundoRetorno = ConsultarRecibo(numeroRecibo, emContingencia);
                    }

                    if (segundoRetorno.CodigoSucesso == "103" || segundoRetorno.CodigoSucesso == "105")
                    {
                        System.Threading.Thread.Sleep(tempoConsultaAssincrono * 2500);
                        segundoRetorno = ConsultarRecibo(numeroRecibo, emContingencia);
                    }

                    if (segundoRetorno.CodigoSucesso == "103" || segundoRetorno.CodigoSucesso == "105")
                    {
                        System.Threading.Thread.Sleep(tempoConsultaAssincrono * 2500);
                        segundoRetorno = ConsultarRecibo(numeroRecibo, emContingencia);
                    }

                    if (segundoRetorno.CodigoSucesso == "103" || segundoRetorno.CodigoSucesso == "105")
                    {
                        System.Threading.Thread.Sleep(tempoConsultaAssincrono * 2500);
                        segundoRetorno = ConsultarRecibo(numeroRecibo, emContingencia);
                    }

                    if (segundoRetorno.CodigoSucesso == "103" || segundoRetorno.CodigoSucesso == "105")
                    {
                        System.Threading.Thread.Sleep(tempoConsultaAssincrono * 2500);
                        segundoRetorno = ConsultarRecibo(numeroRecibo, emContingencia);
                    }

                    if (segundoRetorno.CodigoSucesso == "103" || segundoRetorno.CodigoSucesso == "105")
                    {
                        System.Threading.Thread.Sleep(tempoConsultaAssincrono * 2500);
                        segundoRetorno = ConsultarRecibo(numeroRecibo, emContingencia);
                    }

                    if (segundoRetorno.CodigoSucesso == "103" || segundoRetorno.CodigoSucesso == "105")
                    {
                        System.Threading.Thread.Sleep(tempoConsultaAssincrono * 2500);
                        segundoRetorno = ConsultarRecibo(numeroRecibo, emContingencia);
                    }

                    if (segundoRetorno.CodigoSucesso == "103" || segundoRetorno.CodigoSucesso == "105")
                    {
                        System.Threading.Thread.Sleep(tempoConsultaAssincrono * 2500);
                        segundoRetorno = ConsultarRecibo(numeroRecibo, emContingencia);
                    }

                    if (segundoRetorno.CodigoSucesso == "103" || segundoRetorno.CodigoSucesso == "105")
                    {
                        System.Threading.Thread.Sleep(tempoConsultaAssincrono * 2500);
                        segundoRetorno = ConsultarRecibo(numeroRecibo, emContingencia);
                    }

                    if (segundoRetorno.CodigoSucesso == "103" || segundoRetorno.CodigoSucesso == "105")
                    {
                        System.Threading.Thread.Sleep(tempoConsultaAssincrono * 2500);
                        segundoRetorno = ConsultarRecibo(numeroRecibo, emContingencia);
                    }

                    // Still pending after the last query, so the result is reported as an error
                    // with the last receipt XML attached.
                    if (segundoRetorno.CodigoSucesso == "103" || segundoRetorno.CodigoSucesso == "105")
                    {
                        retorno.Autorizado = false;
                        retorno.ListaErros.Add(new Erro { Codigo = segundoRetorno.CodigoSucesso, Descricao = "Sem resposta válida do Servidor da SEFAZ", XMLRetorno = segundoRetorno.XMLRetornoSucesso.OuterXml });
                        return retorno;
                    }
                    else if (segundoRetorno.CodigoSucesso == "104")
                        return TratarRetorno104(reqXML, segundoRetorno.XMLRetornoSucesso);
                    else
                    {
                        // Any other status keeps the errors that ConsultarRecibo built.
                        retorno.Autorizado = false;
                        retorno.ListaErros.AddRange(segundoRetorno.ListaErros);
                        return retorno;
                    }
                }
                else
                {
                    // The receipt query's own errors carry its status, reason and XML.
                    retorno.Autorizado = false;
                    retorno.ListaErros.AddRange(retornoRecibo.ListaErros);
                    return retorno;

                }
            }
            else if (retFe.cStat == "104") //104-Lote processado
            {
                // The send came back already processed, so no receipt query is needed.
                return TratarRetorno104(reqXML, retFe.respXML);
            }
            else
            {
                // For any other send status, the response XML, when present, is kept in the error
                // but cut to its first 8100 characters.
                string xmlRetornoEnvio = null;
                if (retFe.respXML != null)
                {
                    xmlRetornoEnvio = retFe.respXML.OuterXml;
                    if (xmlRetornoEnvio != null && xmlRetornoEnvio.Length > 8100)
                        xmlRetornoEnvio = xmlRetornoEnvio.Substring(0, 8100);
                }

                retorno.Autorizado = false;
                retorno.ListaErros.Add(new Erro { Codigo = retFe.cStat, Descricao = retFe.xMotivo, XMLRetorno = xmlRetornoEnvio });
                return retorno;
            }
        }

        /// <summary>
        /// Sends an NF-e and returns right after the send, without polling. A 103 comes back with
        /// Autorizado false and EhRecibo true, carrying the receipt number and tMed so the caller
        /// can query later. Unlike EmissaoNF, XSD messages are kept unchanged.
        /// </summary>
        public override RetEventos EmissaoNFAssincrono(ReqNotaFiscal nf)
        {

            var _NFe = new NFeController(_config);
            var retorno = new RetEventos();

            var reqXML = getXmlEnviarNFe(nf, false); //assincrono eh sempre false
            retorno.XmlRequisicao = reqXML;

            var errosXsd = XmlController.ValidarXml(reqXML, LocalXSD + enviNFeXSD);
            if (errosXsd.Count > 0)
            {
                foreach (string err in errosXsd)
                    retorno.ListaErros.Add(new Erro { Codigo = "XSD", Descricao = err });

                retorno.Autorizado = false;
                return retorno;
            }

            NFeRetornoModel retFe;
            if (nf.TipoEmissao == enumTipoEmissao.Emissao1)
                retFe = _NFe.NFe4_Enviar(reqXML);
            else
                retFe = _NFe.NFe4_EnviarContingencia(reqXML);

            if (retFe.cStat == "103") // 103-Lote recebido com sucesso
            {
                var retornoReq = new TRetEnviNFe();
                retornoReq = (TRetEnviNFe)XmlController.CreateObject(retFe.respXML.OuterXml, retornoReq);

                var infReqRetorno = new TRetEnviNFeInfRec();
                infReqRetorno = (TRetEnviNFeInfRec)retornoReq.Item;

                var numeroRecibo = infReqRetorno.nRec;
                var tempoConsultaAssincrono = Convert.ToInt32(infReqRetorno.tMed);

                retorno.Autorizado = false;
                retorno.EhRecibo = true;
                retorno.NumeroRecibo = numeroRecibo;
                retorno.TempoConsultaAssincrono = tempoConsultaAssincrono;
                retorno.CodigoSucesso = retFe.cStat;
                retorno.MensagemSucesso = retFe.xMotivo;
                retorno.XMLRetornoSucesso = retFe.respXML;
                return retorno;
            }
            else if (retFe.cStat == "104") //104-Lote processado
            {
                // A lot already processed on send is finished through the same path as in
                // EmissaoNF.
                return TratarRetorno104(reqXML, retFe.respXML);
            }
            else
            {
                retorno.Autorizado = false;
                retorno.ListaErros.Add(new Erro { Codigo = retFe.cStat, Descricao = retFe.xMotivo });
                return retorno;
            }
        }

        /// <summary>
        /// Builds the final result from a processed reply and the original request. The reply may
        /// be a send response whose Item is the protocol, or a receipt-query response listing
        /// protocols. The first parse is tried, and if it throws, the second is used, taking only
        /// the first protNFe.
        /// </summary>
        private RetEventos TratarRetorno104(XmlNode reqXML, XmlNode retornoXML)
        {
            var retorno = new RetEventos();
            retorno.XmlRequisicao = reqXML;

            var protocolo = new TProtNFe();

            try
            {
                var retReq = new TRetEnviNFe();
                retReq = (TRetEnviNFe)XmlController.CreateObject(retornoXML.OuterXml, retReq);
                protocolo = (TProtNFe)retReq.Item;
            }
            catch (Exception)
            {
                var retReq = new TRetConsReciNFe();
                retReq = (TRetConsReciNFe)XmlController.CreateObject(retornoXML.OuterXml, retReq);
                protocolo = retReq?.protNFe.FirstOrDefault();
            }

            // The proc document joins the first NF-e of the request with its protocol under the
            // request's versao, then passes through AdicionarNamespaceFaltante before it is
            // returned.
            var nfeProc = new TNfeProc();

            var req = new TEnviNFe();
            req = (TEnviNFe)XmlController.CreateObject(reqXML.OuterXml, req);

            nfeProc.NFe = req.NFe.FirstOrDefault();
            nfeProc.protNFe = protocolo;
            nfeProc.versao = req.versao;

            XmlNode nfeResultadoProc = XmlController.CreateXmlDoc(nfeProc, true, false);

            nfeResultadoProc = AdicionarNamespaceFaltante(nfeResultadoProc);

            var cStat = protocolo.infProt.cStat;
            // 100 and 150 fill the success fields and both digest values: the one SEFAZ returned
            // and the one from the NF-e's own signature, each converted to a string by Util.
            if (cStat == "100" || cStat == "150") //100-autorizado || 150-Autorizado fora do prazo
            {
                retorno.CodigoSucesso = protocolo.infProt.cStat;
                retorno.MensagemSucesso = protocolo.infProt.xMotivo;
                retorno.XMLRetornoSucesso = nfeResultadoProc;
                retorno.ChaveAcesso = protocolo.infProt.chNFe.Replace("NFe", "");
                retorno.DataHoraEmissao = Convert.ToDateTime(nfeProc.NFe.infNFe.ide.dhEmi);
                retorno.DataHoraRetornoSucesso = Convert.ToDateTime(protocolo.infProt.dhRecbto);
                retorno.ProtocoloRetorno = protocolo.infProt.nProt;
                retorno.DigestValueRetorno = Util.ToStringFromByteArrayNonAscii(protocolo.infProt.digVal);
                retorno.DigestValueRequisicao = Util.ToStringFromByteArrayNonAscii(nfeProc.NFe.Signature.SignedInfo.Reference.DigestValue);
            }
            else if (cStat == "110" || cStat == "301" || cStat == "302" || cStat == "303") //110-denegado || 301-Uso denegado: Irregularidade fiscal do emitente || 302-Uso denegado: Irregularidade fiscal do destinatário || 303-Uso denegado: Destinatário não habilitado a operar na UF
            {
                // Denied notes still get the proc XML, key, protocol and digests, but they are
                // flagged Denegada and also listed as an error.
                retorno.Autorizado = false;
                retorno.Denegada = true;
                retorno.XMLRetornoSucesso = nfeResultadoProc;
                retorno.ChaveAcesso = protocolo.infProt.chNFe.Replace("NFe", "");
                retorno.DataHoraEmissao = Convert.ToDateTime(nfeProc.NFe.infNFe.ide.dhEmi);
                retorno.DataHoraRetornoSucesso = Convert.ToDateTime(protocolo.infProt.dhRecbto);
                retorno.ProtocoloRetorno = protocolo.infProt.nProt;
                retorno.DigestValueRetorno = Util.ToStringFromByteArrayNonAscii(protocolo.infProt.digVal);
                retorno.DigestValueRequisicao = Util.ToStringFromByteArrayNonAscii(nfeProc.NFe.Signature.SignedInfo.Reference.DigestValue);
                retorno.ListaErros.Add(new Erro { Codigo = protocolo.infProt.cStat, Descricao = protocolo.infProt.xMotivo });
            }
            else
            {
                // Any other protocol status yields only an error with that code and reason.
                retorno.Autorizado = false;
                retorno.ListaErros.Add(new Erro { Codigo = protocolo.infProt.cStat, Descricao = protocolo.infProt.xMotivo });
            }

            return retorno;
        }
    }
}
