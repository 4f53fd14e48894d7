/*
 * Runs the NFC-e (model 65) layout 4.00 operations: service status, key lookup, receipt lookup,
 * voiding a number range, cancellation and correction letter. Each public method builds or
 * receives the request and sends it through MFeController_400 or the SEFAZ NFeController, chosen
 * by _config.MFE. It then maps the returned cStat into a RetBase or RetEventos, filling the
 * success fields or setting Autorizado to false and adding one Erro. Voiding and cancellation XML
 * is built from schema types, serialized, signed over its Id, then serialized again with the
 * signature inside. The correction letter always uses NFeController.
 */
using HoraCertaUtils;
using NFeManager.API.Controllers;
using NFeManager.API.Models;
using NFeManager.API.Models.XSD4;
using NFeManager.Integracao.Models.XSD4;
using NFeManager.Integracao.Commom;
using NFeManager.Integracao.Controllers.Services.Abstraction;
using NFeManager.Integracao.Models;
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Xml;
using System.Windows.Forms;

namespace NFeManager.Integracao.Controllers.Services
{
    // NFeController here is 016's SEFAZ client, not this part's facade of the same name.
    using NFeController = NFeManager.API.Controllers.NFeController;
    internal partial class NFCe_400 : NF_Abstracao
    {
        /// <summary>
        /// Schema version written into the voiding request; cancellation events use their own
        /// "1.00".
        /// </summary>
        private const string vXML = "4.00";
        private string _VersaoProcesso;
        private string LocalXSD;
        private const string enviNFeXSD = "enviNFe_v4.00.xsd";

        /// <summary>
        /// Read by every operation: MFE picks the transport, and tpAmb, cUF and the certificate
        /// fields feed the signed requests.
        /// </summary>
        private NFeConfigModel _config { get; set; }

        public NFCe_400(NFeConfigModel config)
        {
            // Built from the executing assembly's folder plus XSDs/4_00. It ends with a directory
            // separator so a file name such as enviNFeXSD can be appended by plain concatenation.
            LocalXSD = Path.Combine(Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location), "XSDs", "4_00") + Path.DirectorySeparatorChar;
            _config = config;
            // Computed once per instance from the running application.
            _VersaoProcesso = Util.VersaoAplicativo();
            // Static call on the SEFAZ client type; it runs on every construction, before any
            // request method of this instance can be used.
            NFeController.AtualizarUrlsNFCe();
        }

        public override RetBase ConsultarStatusServico(string UF)
        {
            // Both controllers are created on each call, but only the one chosen by _config.MFE
            // sends the request.
            var nfController = new NFeController(_config);
            var geController = new MFeController_400(_config);
            NFeRetornoModel retConsulta = null;
            if (_config.MFE)
                retConsulta = geController.StatusServico(UF);
            else
                retConsulta = nfController.NFCe4_StatusServico(UF);

            RetBase ret = new RetBase();

            // Only 107, 108 and 109 count as success. Only then is the reply deserialized for its
            // receive time. Any other cStat becomes a single Erro carrying cStat and xMotivo.
            if (retConsulta.cStat == "107" || retConsulta.cStat == "108" || retConsulta.cStat == "109")
            {
                TRetConsStatServ retConsStatServ = new TRetConsStatServ();
                // The raw reply XML is deserialized into TRetConsStatServ to reach dhRecbto.
                // Convert.ToDateTime parses that string using the current culture.
                retConsStatServ = (TRetConsStatServ)XmlController.CreateObject(retConsulta.respXML.OuterXml, retConsStatServ);
                ret.DataHoraRetornoSucesso = Convert.ToDateTime(retConsStatServ.dhRecbto);
                ret.CodigoSucesso = retConsulta.cStat;
                ret.MensagemSucesso = retConsulta.xMotivo;
                ret.XMLRetornoSucesso = retConsulta.respXML;
            }
            else
            {
                // Only Autorizado and the error list are set on failure; the success fields keep
                // their defaults.
                ret.Autorizado = false;
                ret.ListaErros.Add(new Erro()
                {
                    Codigo = retConsulta.cStat,
                    Descricao = retConsulta.xMotivo
                });
            }
            return ret;
        }

        public override RetEventos ConsultarChaveAcesso(string ChaveDeAcesso, bool CapturarChaveCorretaNoErro = false)
        {
            var nfController = new NFeController(_config);
            var geController = new MFeController_400(_config);
            NFeRetornoModelNota retConsulta = null;
            if (_config.MFE)
                retConsulta = geController.ConsultarChave(ChaveDeAcesso);
            else
                retConsulta = nfController.NFCe4_ConsultarChave(ChaveDeAcesso);

            RetEventos ret = new RetEventos();

            // 100, 101 and 110 are all returned as success; 110 is the one that also marks the
            // note as Denegada.
            if (retConsulta.cStat == "100" || retConsulta.cStat == "101" || retConsulta.cStat == "110")
            {
                ret.ChaveAcesso = retConsulta.chNFe;
                ret.ProtocoloRetorno = retConsulta.nProtNFe;
                ret.Denegada = retConsulta.cStat == "110" ? true : false;
                ret.DataHoraRetornoSucesso = Convert.ToDateTime(retConsulta.dhReciboNFe);
                ret.CodigoSucesso = retConsulta.cStat;
                ret.MensagemSucesso = retConsulta.xMotivo;
                ret.XMLRetornoSucesso = retConsulta.respXML;
                // The digest is optional. Null stays null, and otherwise the bytes are turned into
                // a string by the Util helper.
                ret.DigestValueRetorno = retConsulta.DigestValue == null ? null : Util.ToStringFromByteArrayNonAscii(retConsulta.DigestValue);
            }
            else
            {
                // On 613 the caller may ask to retry with the key quoted in xMotivo. The code
                // takes the 44 characters after the first '['; if xMotivo has no '[', IndexOf
                // gives -1 and the slice starts at position 0.
                if (retConsulta.cStat == "613" && CapturarChaveCorretaNoErro)
                {
                    string ChaveNoCampoMotivo = "";
                    int numChaveInicio = retConsulta.xMotivo.IndexOf("[");
                    ChaveNoCampoMotivo = retConsulta.xMotivo.Substring(numChaveInicio + 1, 44);

                    // When the bracketed slice holds no digits at all, every digit found anywhere
                    // in xMotivo is used as the key instead.
                    if (string.IsNullOrEmpty(ChaveNoCampoMotivo.SomenteNumeros()))
                        ChaveNoCampoMotivo = retConsulta.xMotivo.SomenteNumeros();

                    // The retry passes false, so at most one extra query is made, and its result
                    // replaces this one entirely.
                    return ConsultarChaveAcesso(ChaveNoCampoMotivo, false);
                }

                ret.Autorizado = false;
                ret.ListaErros.Add(new Erro()
                {
                    Codigo = retConsulta.cStat,
                    Descricao = retConsulta.xMotivo
                });
            }
            return ret;
        }

        public override RetBase ConsultarRecibo(string NumeroRecibo, bool Contingencia = false)
        {
            var nfController = new NFeController(_config);
            var geController = new MFeController_400(_config);
            NFeRetornoModel retConsulta = null;
            if (_config.MFE)
                retConsulta = geController.ConsultarRecibo(NumeroRecibo);
            else
                retConsulta = nfController.NFCe4_ConsultarRecibo(NumeroRecibo);

            RetBase ret = new RetBase();

            // This overload treats both 104 and 105 as success; the overload taking a
            // ReqNotaFiscal treats 105 as still processing.
            if (retConsulta.cStat == "104" || retConsulta.cStat == "105")
            {
                ret.CodigoSucesso = retConsulta.cStat;
                ret.MensagemSucesso = retConsulta.xMotivo;
                ret.XMLRetornoSucesso = retConsulta.respXML;
            }
            else
            {
                ret.Autorizado = false;
                ret.ListaErros.Add(new Erro()
                {
                    Codigo = retConsulta.cStat,
                    Descricao = retConsulta.xMotivo
                });
            }

            return ret;
        }

        public override RetEventos ConsultarRecibo(ReqNotaFiscal nf, string NumeroRecibo)
        {
            var nfController = new NFeController(_config);
            var geController = new MFeController_400(_config);
            NFeRetornoModel retConsulta = null;
            if (_config.MFE)
                retConsulta = geController.ConsultarRecibo(NumeroRecibo);
            else
                retConsulta = nfController.NFCe4_ConsultarRecibo(NumeroRecibo);

            RetEventos ret = new RetEventos();

            // On 104 the note's sending XML is rebuilt from nf and paired with the reply. The
            // method returns TratarRetorno104's result, not ret.
            if (retConsulta.cStat == "104")
            {
                ret.ReciboEmProcessamento = false;
                ret.CodigoSucesso = retConsulta.cStat;
                ret.MensagemSucesso = retConsulta.xMotivo;
                ret.XMLRetornoSucesso = retConsulta.respXML;
                XmlNode xmlNFe = getXmlEnviarNFe(nf, false);
                return TratarRetorno104(xmlNFe, retConsulta.respXML);
            }
            else
            {
                // 105 adds no Erro; callers tell this case apart only by ReciboEmProcessamento
                // being true.
                if (retConsulta.cStat == "105")
                {
                    ret.Autorizado = false;
                    ret.ReciboEmProcessamento = true;
                }
                else
                {
                    // Any other code is a final rejection: not processing and not authorized.
                    ret.Autorizado = false;
                    ret.ReciboEmProcessamento = false;
                    ret.ListaErros.Add(new Erro()
                    {
                        Codigo = retConsulta.cStat,
                        Descricao = retConsulta.xMotivo
                    });
                }
            }

            return ret;
        }

        public override RetEventos InutilizarFaixa(ReqInutilizarFaixa DadosInutilizacao)
        {
            var nfController = new NFeController(_config);
            var geController = new MFeController_400(_config);
            // Built and signed once before the branch, so both transports send the same document.
            XmlNode XmlInutilizacao = this.getXmlInutNFe(DadosInutilizacao);

            NFeRetornoModel retInutilizacao = new NFeRetornoModel();
            if (_config.MFE)
                retInutilizacao = geController.InutilizarFaixa(XmlInutilizacao);
            else
                retInutilizacao = nfController.NFCe4_InutilizarFaixa(XmlInutilizacao);

            // Takes the root element, then its first child element (infInut), and reads that
            // child's first attribute, expected to be Id. Removing "ID" leaves the digits used as
            // the returned key.
            string ChaveAcesso = XmlInutilizacao.SelectSingleNode("*").SelectSingleNode("*").Attributes[0].Value.Replace("ID", "");

            RetEventos ret = new RetEventos();
            // The raw reply is kept for every status, not only on success.
            ret.RespXML = retInutilizacao.respXML.OuterXml;
            // 102 is the only status taken as a completed voiding.
            if (retInutilizacao.cStat == "102")
            {
                TInutNFe tiAux = new TInutNFe();
                tiAux = (TInutNFe)XmlController.CreateObject(XmlInutilizacao.OuterXml, tiAux);
                TRetInutNFe trAux = new TRetInutNFe();
                trAux = (TRetInutNFe)XmlController.CreateObject(retInutilizacao.respXML.OuterXml, trAux);
                // Pairs the signed request with the parsed reply in one TProcInutNFe, which
                // becomes XMLRetornoSucesso.
                TProcInutNFe tpInutNFe = new TProcInutNFe();

                tpInutNFe.inutNFe = tiAux;
                tpInutNFe.retInutNFe = trAux;
                tpInutNFe.versao = tiAux.versao;
                ret.XMLRetornoSucesso = XmlController.CreateXmlDoc(tpInutNFe, true, false);
                ret.CodigoSucesso = retInutilizacao.cStat;
                ret.MensagemSucesso = retInutilizacao.xMotivo;
                // Receive time and protocol come from the reply's infInut.
                ret.DataHoraRetornoSucesso = Convert.ToDateTime(trAux.infInut.dhRecbto);
                ret.ProtocoloRetorno = trAux.infInut.nProt;
                ret.ChaveAcesso = ChaveAcesso;
            }
            else
            {
                ret.Autorizado = false;
                ret.ListaErros.Add(new Erro()
                {
                    Codigo = retInutilizacao.cStat,
                    Descricao = retInutilizacao.xMotivo
                });
            }

            return ret;
        }

        private XmlNode getXmlInutNFe(ReqInutilizarFaixa Inutilizar)
        {
            // Model is fixed to 65, both in the Id and in the mod field.
            string Mod = "65";
            // Two-digit year taken from the local clock when the request is built.
            string Ano = DateTime.Now.ToString("yy");
            string Serie = Inutilizar.Serie.ToString("000");
            string NumeroInicial = Inutilizar.NumeroInicial.ToString("000000000");
            string NumeroFinal = Inutilizar.NumeroFinal.ToString("000000000");

            TInutNFe tiInutNFe = new TInutNFe();
            tiInutNFe.versao = vXML;
            tiInutNFe.infInut = new TInutNFeInfInut();
            // Id pads the series to 3 digits and each number to 9. For example, cUF "35", series 1
            // and range 15 to 20 give "ID35" + year + CNPJ + "65" + "001" + "000000015" +
            // "000000020".
            tiInutNFe.infInut.Id = "ID" + _config.cUF + Ano + Inutilizar.CNPJEmitente + Mod + Serie + NumeroInicial + NumeroFinal;
            tiInutNFe.infInut.tpAmb = (TAmb)XmlController.getEnum(typeof(TAmb), _config.tpAmb);
            tiInutNFe.infInut.xServ = TInutNFeInfInutXServ.INUTILIZAR;
            tiInutNFe.infInut.cUF = (TCodUfIBGE)XmlController.getEnum(typeof(TCodUfIBGE), _config.cUF);
            tiInutNFe.infInut.ano = Ano;
            tiInutNFe.infInut.CNPJ = Inutilizar.CNPJEmitente;
            tiInutNFe.infInut.mod = (TMod)XmlController.getEnum(typeof(TMod), Mod);
            // Unlike the Id, these fields carry the unpadded values, so series 1 is written as
            // "1".
            tiInutNFe.infInut.serie = Inutilizar.Serie.ToString();
            tiInutNFe.infInut.nNFIni = Inutilizar.NumeroInicial.ToString();
            tiInutNFe.infInut.nNFFin = Inutilizar.NumeroFinal.ToString();
            tiInutNFe.infInut.xJust = Inutilizar.Justificativa.Trim();
            
            // Signing sequence: serialize without a signature, sign the element referenced by
            // "#Id", then deserialize the signature back into SignatureType on the object.
            XmlDocument xmlToSign = XmlController.CreateXmlDoc(tiInutNFe, true, false);
            string uri = "#" + tiInutNFe.infInut.Id; ;
            // The certificate is loaded from the configuration on every call; nothing is cached in
            // this class.
            var certificado = new CertificadoController().getCertificado(_config.Certificado, _config.CertificadoTipo, _config.CertificadoSenha, true);
            tiInutNFe.Signature = (SignatureType)XmlController.CreateObject(XmlController.AssinarXml(xmlToSign, uri, certificado).OuterXml, new SignatureType());
            // Serialized a second time so the returned document includes the Signature element.
            return XmlController.CreateXmlDoc(tiInutNFe, true, false);
        }

        public override RetEventos CancelarNota(ReqCancelamento Cancelar)
        {
            var nfController = new NFeController(_config);
            var geController = new MFeController_400(_config);
            // Built and signed before the transport is chosen, as in InutilizarFaixa.
            XmlNode XmlCancelamento = getXmlCancNFe(Cancelar);

            NFeRetornoModel retCancelar = null;
            if (_config.MFE)
                retCancelar = geController.RegistrarEvento(XmlCancelamento);
            else
                retCancelar = nfController.NFCe4_RegistrarEvento(XmlCancelamento);
            RetEventos ret = new RetEventos();
            // 128 means only that the batch was processed. The event's own outcome is the cStat of
            // the first retEvento.
            if (retCancelar.cStat == "128")
            {
                TRetEnvEvento teAux = new TRetEnvEvento();
                teAux = (TRetEnvEvento)XmlController.CreateObject(retCancelar.respXML.OuterXml, teAux);
                ret.RespXML = retCancelar.respXML.OuterXml;
                string codigoStatus = teAux.retEvento.FirstOrDefault().infEvento.cStat;
                // Combines the first sent event and the first returned event into a TProcEvento.
                // That document is kept as XMLRetornoSucesso when the event succeeds.
                TProcEvento tpEvento = new TProcEvento();
                TEnvEvento tevEvento = new TEnvEvento();
                tevEvento = (TEnvEvento)XmlController.CreateObject(XmlCancelamento.OuterXml, tevEvento);

                tpEvento.evento = tevEvento.evento.FirstOrDefault();
                tpEvento.retEvento = teAux.retEvento.FirstOrDefault();
                tpEvento.versao = tevEvento.versao;
                XmlDocument xmlRetorno = XmlController.CreateXmlDoc(tpEvento, true, false);

                // 135, 136 and 155 are accepted as a successful cancellation; every other event
                // status is an error.
                if (codigoStatus == "135" || codigoStatus == "136" || codigoStatus == "155")
                {
                    ret.CodigoSucesso = teAux.retEvento.FirstOrDefault().infEvento.cStat;
                    ret.MensagemSucesso = teAux.retEvento.FirstOrDefault().infEvento.xMotivo;
                    ret.XMLRetornoSucesso = xmlRetorno;
                    // Strips any "NFe" text from the returned chNFe to leave the bare key.
                    ret.ChaveAcesso = teAux.retEvento.FirstOrDefault().infEvento.chNFe.Replace("NFe", ""); ;
                    ret.DataHoraRetornoSucesso = Convert.ToDateTime(teAux.retEvento.FirstOrDefault().infEvento.dhRegEvento);
                    ret.ProtocoloRetorno = teAux.retEvento.FirstOrDefault().infEvento.nProt;
                    ret.CodigoEvento = teAux.retEvento.FirstOrDefault().infEvento.tpEvento;
                    // nSeqEvento arrives as text and is converted to int here.
                    ret.SequenciaEvento = Convert.ToInt32(teAux.retEvento.FirstOrDefault().infEvento.nSeqEvento);
                }
                else
                {
                    // Here the batch was processed but the event itself was refused, so the error
                    // comes from retEvento rather than the batch reply.
                    ret.Autorizado = false;
                    ret.ListaErros.Add(new Erro()
                    {
                        Codigo = teAux.retEvento.FirstOrDefault().infEvento.cStat,
                        Descricao = teAux.retEvento.FirstOrDefault().infEvento.xMotivo
                    });
                }
            }
            else
            {
                // Batch-level failure: the reply's own cStat and xMotivo are reported.
                ret.Autorizado = false;
                ret.ListaErros.Add(new Erro()
                {
                    Codigo = retCancelar.cStat,
                    Descricao = retCancelar.xMotivo
                });
            }

            return ret;
        }

        private XmlNode getXmlCancNFe(ReqCancelamento Cancelar)
        {

            string chaveAcesso = Cancelar.ChaveAcesso;
            string protocolo = Cancelar.NumeroProtocolo;

            // The key's first 2 characters give the UF and the 14 characters from position 6 give
            // the issuer's CNPJ; a key shorter than 20 characters makes Substring throw.
            string Uf = chaveAcesso.Substring(0, 2);
            string Cnpj = chaveAcesso.Substring(6, 14);
            string tpEvento = null;
            // A substitute key switches the event type from 110111 to 110112 and adds the extra
            // elements below.
            if (!string.IsNullOrEmpty(Cancelar.ChaveAcessoSubstituta))
                tpEvento = "110112";
            else
                tpEvento = "110111";
            string vXml = "1.00";

            TEnvEvento envEvento = new TEnvEvento();
            envEvento.idLote = "1";
            envEvento.versao = vXml;
            TEvento eventoEvento = new TEvento();
            eventoEvento.versao = vXml;
            eventoEvento.infEvento = new TEventoInfEvento();
            // Id is "ID" + 6-digit event type + 44-digit key + "01", 54 characters in all. The
            // "01" suffix matches the nSeqEvento of "1" set below.
            eventoEvento.infEvento.Id = "ID" + tpEvento + chaveAcesso + "01";
            // cOrgao is the UF taken from the key, not the configured cUF.
            eventoEvento.infEvento.cOrgao = (TCOrgaoIBGE)XmlController.getEnum(typeof(TCOrgaoIBGE), Uf);
            eventoEvento.infEvento.tpAmb = (TAmb)XmlController.getEnum(typeof(TAmb), _config.tpAmb);
            eventoEvento.infEvento.ItemElementName = ItemChoiceType9.CNPJ;
            eventoEvento.infEvento.Item = Cnpj;
            eventoEvento.infEvento.chNFe = chaveAcesso; 
            // Without a supplied time, HoraCerta provides it. The "zzz" specifier writes the UTC
            // offset, such as -03:00.
            if (!Cancelar.DataHoraCancelamento.HasValue)
                eventoEvento.infEvento.dhEvento = HoraCertaUtils.HoraCerta.CapturaHoraCerta(false).ToString("yyyy-MM-ddTHH:mm:sszzz");
            else
                eventoEvento.infEvento.dhEvento = Convert.ToDateTime(Cancelar.DataHoraCancelamento).ToString("yyyy-MM-ddTHH:mm:sszzz");
            eventoEvento.infEvento.tpEvento = tpEvento;
            eventoEvento.infEvento.nSeqEvento = "1";
            eventoEvento.infEvento.verEvento = vXml;

            // xmlAux only creates nodes. Every element uses the portalfiscal NFe namespace so it
            // serializes inside detEvento.
            XmlDocument xmlAux = new XmlDocument();
            List<XmlElement> xmlAuxList = new List<XmlElement>();
            List<XmlAttribute> xmlAuxListAtributo = new List<XmlAttribute>();
            // Becomes the versao attribute of detEvento through AnyAttr.
            XmlAttribute xmlVersao = xmlAux.CreateAttribute("versao");
            xmlVersao.Value = vXml;
            xmlAuxListAtributo.Add(xmlVersao);
            XmlElement xmlElementDescEvento = xmlAux.CreateElement("descEvento", "http://www.portalfiscal.inf.br/nfe");
            if (!string.IsNullOrEmpty(Cancelar.ChaveAcessoSubstituta))
                xmlElementDescEvento.InnerText = "Cancelamento por substituicao";
            else
                xmlElementDescEvento.InnerText = "Cancelamento";
            XmlElement xmlElementProtocolo = xmlAux.CreateElement("nProt", "http://www.portalfiscal.inf.br/nfe");
            xmlElementProtocolo.InnerText = Cancelar.NumeroProtocolo;
            XmlElement xmlElementXJust = xmlAux.CreateElement("xJust", "http://www.portalfiscal.inf.br/nfe");
            xmlElementXJust.InnerText = Cancelar.Justificativa.Trim();

            // Elements are serialized in the order they are added. That order is descEvento, then
            // the substitution-only cOrgaoAutor, tpAutor and verAplic, then nProt and xJust, and
            // last chNFeRef.
            xmlAuxList.Add(xmlElementDescEvento);
            if (!string.IsNullOrEmpty(Cancelar.ChaveAcessoSubstituta))
            {
                XmlElement xmlElementCOrgaoAutor = xmlAux.CreateElement("cOrgaoAutor", "http://www.portalfiscal.inf.br/nfe");
                xmlElementCOrgaoAutor.InnerText = Uf;
                XmlElement xmlElementTpAutor = xmlAux.CreateElement("tpAutor", "http://www.portalfiscal.inf.br/nfe");
                // Author type is fixed to "1".
                xmlElementTpAutor.InnerText = "1";
                XmlElement xmlElementVerAplicativo = xmlAux.CreateElement("verAplic", "http://www.portalfiscal.inf.br/nfe");
                xmlElementVerAplicativo.InnerText = Util.VersaoAplicativo();
                xmlAuxList.Add(xmlElementCOrgaoAutor);
                xmlAuxList.Add(xmlElementTpAutor);
                xmlAuxList.Add(xmlElementVerAplicativo);
            }
            xmlAuxList.Add(xmlElementProtocolo);
            xmlAuxList.Add(xmlElementXJust);
            if (!string.IsNullOrEmpty(Cancelar.ChaveAcessoSubstituta))
            {
                XmlElement xmlElementChNFeRef = xmlAux.CreateElement("chNFeRef", "http://www.portalfiscal.inf.br/nfe");
                xmlElementChNFeRef.InnerText = Cancelar.ChaveAcessoSubstituta;
                xmlAuxList.Add(xmlElementChNFeRef);
            }

            // detEvento holds free-form Any and AnyAttr content, so these manually built nodes are
            // serialized as its children.
            eventoEvento.infEvento.detEvento = new TEventoInfEventoDetEvento();
            eventoEvento.infEvento.detEvento.AnyAttr = xmlAuxListAtributo.ToArray();
            eventoEvento.infEvento.detEvento.Any = xmlAuxList.ToArray();
            // A batch with idLote "1" and exactly one event.
            envEvento.evento = new List<TEvento>() { eventoEvento }.ToArray();

            // Same sign-then-reserialize sequence as voiding, with the signature referencing the
            // infEvento Id.
            XmlDocument xmlToSign = XmlController.CreateXmlDoc(envEvento, true, false);
            string uri = "#" + eventoEvento.infEvento.Id;
            var certificado = new CertificadoController().getCertificado(_config.Certificado, _config.CertificadoTipo, _config.CertificadoSenha, true);
            eventoEvento.Signature = (SignatureType)XmlController.CreateObject(XmlController.AssinarXml(xmlToSign, uri, certificado).OuterXml, new SignatureType());
            // The array is rebuilt after the signature is set, so the final serialization contains
            // the signed event.
            envEvento.evento = new List<TEvento>() { eventoEvento }.ToArray();
            return XmlController.CreateXmlDoc(envEvento, true, false);
        }

        /// <summary>
        /// Correction letters always go through NFeController; there is no MFE branch here.
        /// </summary>
        public override RetEventos CartaCorrecao(ReqCartaCorrecao Correcao)
        {
            var nfController = new NFeController(_config);
            XmlNode XmlCarta = getXMLCartaCorrecao(Correcao);

            NFeRetornoModel retCarta = nfController.NFCe4_RegistrarEvento(XmlCarta);
            RetEventos ret = new RetEventos();
            // As in CancelarNota, 128 is batch-level. The event's own cStat decides the result.
            if (retCarta.cStat == "128")
            {
                TRetEnvEvento trevEvento = new TRetEnvEvento();
                trevEvento = (TRetEnvEvento)XmlController.CreateObject(retCarta.respXML.OuterXml, trevEvento);
                string codigoStatus = trevEvento.retEvento.FirstOrDefault().infEvento.cStat;
                TProcEvento tpEvento = new TProcEvento();
                TEnvEvento tevEvento = new TEnvEvento();
                tevEvento = (TEnvEvento)XmlController.CreateObject(XmlCarta.OuterXml, tevEvento);

                tpEvento.evento = tevEvento.evento.FirstOrDefault();
                tpEvento.retEvento = trevEvento.retEvento.FirstOrDefault();
                tpEvento.versao = tevEvento.versao;
                XmlDocument xmlRetorno = XmlController.CreateXmlDoc(tpEvento, true, false);

                // Only 135 and 136 count as success here; 155, accepted for cancellation, is an
                // error for a correction letter.
                if (codigoStatus == "135" || codigoStatus == "136")
                {
                    ret.CodigoSucesso = trevEvento.retEvento.FirstOrDefault().infEvento.cStat;
                    ret.MensagemSucesso = trevEvento.retEvento.FirstOrDefault().infEvento.xMotivo;
                    ret.XMLRetornoSucesso = xmlRetorno;
                    ret.ChaveAcesso = trevEvento.retEvento.FirstOrDefault().infEvento.chNFe.Replace("NFe", "");
                    ret.DataHoraRetornoSucesso = Convert.ToDateTime(trevEvento.retEvento.FirstOrDefault().infEvento.dhRegEvento);
                    ret.ProtocoloRetorno = trevEvento.retEvento.FirstOrDefault().infEvento.nProt;
                    ret.CodigoEvento = trevEvento.retEvento.FirstOrDefault().infEvento.tpEvento;
                    ret.SequenciaEvento = Convert.ToInt32(trevEvento.retEvento.FirstOrDefault().infEvento.nSeqEvento);
                }
                else
                {
                    ret.Autorizado = false;
                    ret.ListaErros.Add(new Erro()
                    {
                        Codigo = trevEvento.retEvento.FirstOrDefault().infEvento.cStat,
                        Descricao = trevEvento.retEvento.FirstOrDefault().infEvento.xMotivo
                    });
                }
            }
            else
            {
                // Batch-level failure: the reply's own cStat and xMotivo are reported.
                ret.Autorizado = false;
                ret.ListaErros.Add(new Erro()
                {
                    Codigo = retCarta.cStat,
                    Descricao = retCarta.xMotivo
                });
            }

            return ret;
        }
    }
}
