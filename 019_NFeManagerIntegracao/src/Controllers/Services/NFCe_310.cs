/*
 * Sends consumer-invoice requests (service status, access-key lookup, receipt lookup, number-range
 * voiding, cancellation and correction-letter events) through the aliased NFeController and maps
 * each reply onto RetBase or RetEventos. Every public method builds a fresh controller from
 * _config, makes one service call and compares cStat against a fixed set of accepted codes. On a
 * match it copies the success fields; otherwise it sets Autorizado to false and adds one Erro
 * carrying the returned cStat and xMotivo. Voiding and event requests are built as XSD objects,
 * serialized, signed with the certificate loaded from _config, then serialized again with the
 * signature attached.
 */
using NFeManager.Integracao.Commom;
using NFeManager.Integracao.Models;
using System;
using System.IO;
using System.Collections.Generic;
using System.Linq;
using NFeManager.Integracao.Controllers.Services.Abstraction;
using System.Xml;
using System.Security.Cryptography.X509Certificates;
using NFeManager.Integracao.Controllers;
using NFeManager.API.Controllers;
using NFeManager.API.Models;
using NFeManager.API.Models.XSD;
using XSD = NFeManager.API.Models.XSD;

namespace NFeManager.Integracao.Controllers.Services
{
    // NFeController here is 016's SEFAZ client, not this part's facade of the same name.
    using NFeController = NFeManager.API.Controllers.NFeController;
    internal partial class NFCe_310 : NF_Abstracao
    {
        /// <summary>
        /// Schema version written into the voiding request's versao attribute.
        /// </summary>
        private const string vXML = "3.10";
        private string _VersaoProcesso;
        /// <summary>
        /// Resolved once per instance from the executing assembly's folder and ending in a
        /// separator so a file name can be appended directly, e.g. a binary in /app gives
        /// /app/XSDs/3_10/.
        /// </summary>
        private string LocalXSD = Path.Combine(Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location), "XSDs", "3_10") + Path.DirectorySeparatorChar;
        private NFeConfigModel _config { get; set; }
        private const string enviNFeXSD = "enviNFe_v3.10.xsd";

        /// <summary>
        /// Holds the config for the object's lifetime, because every call reads cUF, tpAmb and the
        /// certificate settings from it at request time.
        /// </summary>
        public NFCe_310(NFeConfigModel config)
        {
            _config = config;
            _VersaoProcesso = Util.VersaoAplicativo();
        }

        public override RetBase ConsultarStatusServico(string UF)
        {
            var conteller = new NFeController(_config);
            var response = conteller.NFCe_StatusServico(UF);

            var retorno = new RetBase();
            // Only these three codes are read as success; only on that path is the reply XML
            // deserialized to get dhRecbto.
            if (response.cStat == "107" || response.cStat == "108" || response.cStat == "109")
            {
                var xmlRetorno = new XSD.TRetConsStatServ();
                xmlRetorno = (XSD.TRetConsStatServ)XmlController.CreateObject(response.respXML.OuterXml, xmlRetorno);
                // Convert.ToDateTime parses the string with the current culture and throws
                // FormatException if it cannot.
                retorno.DataHoraRetornoSucesso = Convert.ToDateTime(xmlRetorno.dhRecbto);
                retorno.CodigoSucesso = response.cStat;
                retorno.MensagemSucesso = response.xMotivo;
                retorno.XMLRetornoSucesso = response.respXML;
                return retorno;
            }
            retorno.Autorizado = false;
            retorno.ListaErros.Add(new Erro { Codigo = response.cStat, Descricao = response.xMotivo });
            return retorno;
        }

        /// <summary>
        /// With CapturarChaveCorretaNoErro set, a 613 reply triggers at most one retry, using the
        /// key taken from the rejection message.
        /// </summary>
        public override RetEventos ConsultarChaveAcesso(string ChaveDeAcesso, bool CapturarChaveCorretaNoErro = false)
        {
            var conteller = new NFeController(_config);
            var response = conteller.NFCe_ConsultarChave(ChaveDeAcesso);

            var retorno = new RetEventos();
            if (response.cStat == "100" || response.cStat == "101" || response.cStat == "110")
            {
                retorno.ChaveAcesso = response.chNFe;
                retorno.ProtocoloRetorno = response.nProtNFe;
                // Code 110 is still returned on the success path, flagged through Denegada instead
                // of an error.
                retorno.Denegada = response.cStat == "110" ? true : false;
                retorno.DataHoraRetornoSucesso = Convert.ToDateTime(response.dhReciboNFe);
                retorno.CodigoSucesso = response.cStat;
                retorno.MensagemSucesso = response.xMotivo;
                retorno.XMLRetornoSucesso = response.respXML;
                // A missing DigestValue stays null rather than becoming an empty string.
                retorno.DigestValueRetorno = response.DigestValue == null ? null : Util.ToStringFromByteArrayNonAscii(response.DigestValue);
                return retorno;
            }
            else if (response.cStat == "613" && CapturarChaveCorretaNoErro)
            {
                String chave = null;
                // Reads 44 characters starting just after the first "["; e.g. a "[" at index 10
                // yields characters 11 to 54. Without a "[" IndexOf returns -1, so the slice
                // starts at index 0. Substring throws if fewer than 44 characters follow.
                var posInicio = response.xMotivo.IndexOf("[");
                chave = response.xMotivo.Substring(posInicio + 1, 44);
                // If SomenteNumeros of the slice is null or empty, the whole message is passed
                // through SomenteNumeros instead.
                if (String.IsNullOrEmpty(chave.SomenteNumeros()))
                    chave = response.xMotivo.SomenteNumeros();
                // The retry passes false, so a second 613 falls through to the error path and
                // cannot recurse again.
                return ConsultarChaveAcesso(chave, false);
            }
            retorno.Autorizado = false;
            retorno.ListaErros.Add(new Erro { Codigo = response.cStat, Descricao = response.xMotivo });
            return retorno;
        }

        /// <summary>
        /// Lighter receipt check: both 104 and 105 count as success, and the reply is returned
        /// without being parsed.
        /// </summary>
        public override RetBase ConsultarRecibo(string NumeroRecibo, bool Contingencia = false)
        {
            var conteller = new NFeController(_config);
            var response = conteller.NFCe_ConsultarRecibo(NumeroRecibo);

            var retorno = new RetBase();
            if (response.cStat == "104" || response.cStat == "105")
            {
                retorno.CodigoSucesso = response.cStat;
                retorno.MensagemSucesso = response.xMotivo;
                retorno.XMLRetornoSucesso = response.respXML;
                return retorno;
            }
            retorno.Autorizado = false;
            retorno.ListaErros.Add(new Erro { Codigo = response.cStat, Descricao = response.xMotivo });
            return retorno;
        }

        /// <summary>
        /// Splits the receipt reply three ways: 104 hands off to TratarRetorno104, 105 means still
        /// in processing, and any other code is an error.
        /// </summary>
        public override RetEventos ConsultarRecibo(ReqNotaFiscal nf, string NumeroRecibo)
        {
            var conteller = new NFeController(_config);
            var response = conteller.NFCe_ConsultarRecibo(NumeroRecibo);

            var retorno = new RetEventos();
            if (response.cStat == "104")
            {
                retorno.ReciboEmProcessamento = false;
                retorno.CodigoSucesso = response.cStat;
                retorno.MensagemSucesso = response.xMotivo;
                retorno.XMLRetornoSucesso = response.respXML;

                // Regenerates the submission XML for nf so TratarRetorno104 can match it against
                // the processed reply.
                var xmlValidar = getXmlEnviarNFe(nf, false);

                // The caller receives whatever TratarRetorno104 builds from the regenerated
                // submission and the reply XML.
                return TratarRetorno104(xmlValidar, response.respXML);
            }
            else if (response.cStat == "105")
            {
                retorno.Autorizado = false;
                // A pending batch adds nothing to ListaErros; callers must check
                // ReciboEmProcessamento to tell it apart from a rejection.
                retorno.ReciboEmProcessamento = true;
            }
            else
            {
                retorno.ReciboEmProcessamento = false;
                retorno.Autorizado = false;
                retorno.ListaErros.Add(new Erro { Codigo = response.cStat, Descricao = response.xMotivo });
            }
            return retorno;
        }

        public override RetEventos InutilizarFaixa(ReqInutilizarFaixa DadosInutilizacao)
        {
            var conteller = new NFeController(_config);
            var response = conteller.NFCe_InutilizarFaixa(getXmlInutNFe(DadosInutilizacao));

            var retorno = new RetEventos();
            // Only 102 is accepted. The protocol number and receipt time come from the
            // deserialized infInut, not from the response wrapper.
            if (response.cStat == "102")
            {
                var xml = new XSD.TRetInutNFe();
                xml = (XSD.TRetInutNFe)XmlController.CreateObject(response.respXML.OuterXml, xml);
                retorno.CodigoSucesso = response.cStat;
                retorno.MensagemSucesso = response.xMotivo;
                retorno.XMLRetornoSucesso = response.respXML;
                retorno.DataHoraRetornoSucesso = Convert.ToDateTime(xml.infInut.dhRecbto);
                retorno.ProtocoloRetorno = xml.infInut.nProt;
                return retorno;
            }
            retorno.Autorizado = false;
            retorno.ListaErros.Add(new Erro { Codigo = response.cStat, Descricao = response.xMotivo });
            return retorno;
        }

        /// <summary>
        /// Builds and signs the range-voiding request. The year comes from the local clock, so a
        /// request made just after New Year uses the new two-digit year.
        /// </summary>
        private XmlNode getXmlInutNFe(ReqInutilizarFaixa Inutilizar)
        {
            var modelo = "65";
            string ano = DateTime.Now.ToString("yy");
            // The padded forms feed only the Id. For example Serie 1 and numbers 123 to 130 give
            // "001", "000000123" and "000000130" in the Id, while the serie, nNFIni and nNFFin
            // elements below get the unpadded "1", "123" and "130".
            string serie = Inutilizar.Serie.ToString("000");
            string numeroInicial = Inutilizar.NumeroInicial.ToString("000000000");
            string numeroFinal = Inutilizar.NumeroFinal.ToString("000000000");
            var Doc = new XSD.TInutNFe();
            Doc.versao = vXML;
            Doc.infInut = new XSD.TInutNFeInfInut();
            // The Id concatenates "ID", the configured UF code, the year, the emitter CNPJ, the
            // model and the padded series and range; the signature reference below is built from
            // it.
            Doc.infInut.Id = $"ID{_config.cUF}{ano}{Inutilizar.CNPJEmitente}{modelo}{serie}{numeroInicial}{numeroFinal}";
            Doc.infInut.tpAmb = (XSD.TAmb)XmlController.getEnum(typeof(XSD.TAmb), _config.tpAmb);
            Doc.infInut.xServ = XSD.TInutNFeInfInutXServ.INUTILIZAR;
            Doc.infInut.cUF = (XSD.TCodUfIBGE)XmlController.getEnum(typeof(XSD.TCodUfIBGE), _config.cUF);
            Doc.infInut.ano = ano;
            Doc.infInut.CNPJ = Inutilizar.CNPJEmitente;
            Doc.infInut.mod = (XSD.TMod)XmlController.getEnum(typeof(XSD.TMod), modelo);
            Doc.infInut.serie = Inutilizar.Serie.ToString();
            Doc.infInut.nNFIni = Inutilizar.NumeroInicial.ToString();
            Doc.infInut.nNFFin = Inutilizar.NumeroFinal.ToString();
            Doc.infInut.xJust = Inutilizar.Justificativa.Trim();
            // The first serialization has no Signature yet; the signature is computed over it,
            // referencing the element whose Id matches.
            var XML = XmlController.CreateXmlDoc(Doc, true, false);
            var reference = "#" + Doc.infInut.Id;
            var certificadoDigital = new CertificadoController().getCertificado(_config.Certificado, _config.CertificadoTipo, _config.CertificadoSenha, true);
            // The signed document's Signature node is deserialized back into Doc, so the second
            // serialization returns the request with the signature attached.
            Doc.Signature = (SignatureType)XmlController.CreateObject(XmlController.AssinarXml(XML, reference, certificadoDigital).OuterXml, new SignatureType());
            return XmlController.CreateXmlDoc(Doc, true, false);
        }

        public override RetEventos CancelarNota(ReqCancelamento Cancelar)
        {
            var conteller = new NFeController(_config);
            XmlNode xml = getXmlCancNFe(Cancelar);
            var response = conteller.NFCe_RegistrarEvento(xml);
            var retorno = new RetEventos();
            // 128 is the batch-level reply. The event's own outcome is the cStat of the first
            // retEvento, and at least one retEvento must be present or the later accesses throw.
            if (response.cStat == "128")
            {
                var xmlRetorno = new XSD.TRetEnvEvento();

                xmlRetorno = (XSD.TRetEnvEvento)XmlController.CreateObject(response.respXML.OuterXml, xmlRetorno);
                var cStat = xmlRetorno.retEvento.FirstOrDefault().infEvento.cStat;

                // Pairs the event actually sent, parsed back from the signed XML, with the first
                // returned event, and takes the versao of the sent batch. This combined document
                // is returned as XMLRetornoSucesso.
                var proc = new XSD.TProcEvento();
                var enviarEvento = new XSD.TEnvEvento();
                enviarEvento = (XSD.TEnvEvento)XmlController.CreateObject(xml.OuterXml, enviarEvento);

                proc.evento = enviarEvento.evento.FirstOrDefault();
                proc.retEvento = xmlRetorno.retEvento.FirstOrDefault();

                proc.versao = enviarEvento.versao;
                var XMLProc = XmlController.CreateXmlDoc(proc, true, false);

                // Cancellation accepts 135, 136 and 155. Any other event code becomes an Erro
                // built from the event's own cStat and xMotivo, not the batch's.
                if (cStat == "135" || cStat == "136" || cStat == "155")
                {
                    retorno.CodigoSucesso = xmlRetorno.retEvento.FirstOrDefault().infEvento.cStat;
                    retorno.MensagemSucesso = xmlRetorno.retEvento.FirstOrDefault().infEvento.xMotivo;
                    retorno.XMLRetornoSucesso = XMLProc;
                    // The key is returned with any "NFe" text removed.
                    retorno.ChaveAcesso = xmlRetorno.retEvento.FirstOrDefault().infEvento.chNFe.Replace("NFe", "");
                    retorno.DataHoraRetornoSucesso = Convert.ToDateTime(xmlRetorno.retEvento.FirstOrDefault().infEvento.dhRegEvento);
                    retorno.ProtocoloRetorno = xmlRetorno.retEvento.FirstOrDefault().infEvento.nProt;
                    retorno.CodigoEvento = xmlRetorno.retEvento.FirstOrDefault().infEvento.tpEvento;
                    retorno.SequenciaEvento = Convert.ToInt32(xmlRetorno.retEvento.FirstOrDefault().infEvento.nSeqEvento);
                    return retorno;
                }
                retorno.Autorizado = false;
                retorno.ListaErros.Add(new Erro { Codigo = xmlRetorno.retEvento.FirstOrDefault().infEvento.cStat, Descricao = xmlRetorno.retEvento.FirstOrDefault().infEvento.xMotivo });
                return retorno;
            }
            retorno.Autorizado = false;
            retorno.ListaErros.Add(new Erro { Codigo = response.cStat, Descricao = response.xMotivo });
            return retorno;
        }

        /// <summary>
        /// Builds and signs a cancellation event batch for one key. The key must have at least 20
        /// characters, or the Substring calls throw.
        /// </summary>
        private XmlNode getXmlCancNFe(ReqCancelamento Cancelar)
        {
            string chave = Cancelar.ChaveAcesso;
            var protocolo = Cancelar.NumeroProtocolo;
            // Takes cOrgao from characters 0–1 of the key and the CNPJ from characters 6–19.
            var cOrgao = chave.Substring(0, 2);
            var cnpj = chave.Substring(6, 14);
            var modelo = "110111";
            var versao = "1.00";
            var EnvEvento = new XSD.TEnvEvento();
            EnvEvento.idLote = "1";
            EnvEvento.versao = versao;
            var evento = new XSD.TEvento();
            evento.versao = versao;
            evento.infEvento = new XSD.TEventoInfEvento();
            // The Id is "ID", the event type, the key and a fixed "01". It matches the fixed
            // nSeqEvento of "1", so every cancellation is sent as sequence 1.
            evento.infEvento.Id = "ID" + modelo + chave + "01";
            evento.infEvento.cOrgao = (XSD.TCOrgaoIBGE)XmlController.getEnum(typeof(XSD.TCOrgaoIBGE), cOrgao);
            evento.infEvento.tpAmb = (XSD.TAmb)XmlController.getEnum(typeof(XSD.TAmb), _config.tpAmb);
            evento.infEvento.ItemElementName = XSD.ItemChoiceType7.CNPJ;
            evento.infEvento.Item = cnpj;
            evento.infEvento.chNFe = chave;
            // The "zzz" specifier writes the local UTC offset, e.g. "-03:00".
            evento.infEvento.dhEvento = DateTime.Now.ToString("yyyy-MM-ddTHH:mm:sszzz");
            evento.infEvento.tpEvento = modelo;
            evento.infEvento.nSeqEvento = "1";
            evento.infEvento.verEvento = versao;


            // This throwaway document only serves as a factory for the detail nodes, which are
            // handed to the serializer through Any and AnyAttr.
            XmlDocument is_xml = new XmlDocument();
            List<XmlElement> textos = new List<XmlElement>();
            List<XmlAttribute> xatts = new List<XmlAttribute>();
            //atributo
            XmlAttribute attNumeroItem = is_xml.CreateAttribute("versao");
            attNumeroItem.Value = versao;
            xatts.Add(attNumeroItem);

            // Elements are created in the same namespace as the event, in the order descEvento,
            // nProt, xJust; they are serialized in the order they are added to textos.
            XmlElement descEvento = is_xml.CreateElement("descEvento", "http://www.portalfiscal.inf.br/nfe");
            descEvento.InnerText = "Cancelamento";
            XmlElement nProt = is_xml.CreateElement("nProt", "http://www.portalfiscal.inf.br/nfe");
            nProt.InnerText = Cancelar.NumeroProtocolo;
            XmlElement xJust = is_xml.CreateElement("xJust", "http://www.portalfiscal.inf.br/nfe");
            xJust.InnerText = Cancelar.Justificativa.Trim();

            textos.Add(descEvento);
            textos.Add(nProt);
            textos.Add(xJust);

            evento.infEvento.detEvento = new XSD.TEventoInfEventoDetEvento();
            evento.infEvento.detEvento.AnyAttr = xatts.ToArray();
            evento.infEvento.detEvento.Any = textos.ToArray();

            EnvEvento.evento = new List<XSD.TEvento> { evento }.ToArray();
            var XML = XmlController.CreateXmlDoc(EnvEvento, true, false);

            // Signing covers the unsigned batch, referencing infEvento by its Id; the resulting
            // Signature is then set on evento.
            var reference = "#" + evento.infEvento.Id;
            var certificadoDigital = new CertificadoController().getCertificado(_config.Certificado, _config.CertificadoTipo, _config.CertificadoSenha, true);
            evento.Signature = (XSD.SignatureType)XmlController.CreateObject(XmlController.AssinarXml(XML, reference, certificadoDigital).OuterXml, new XSD.SignatureType());

            EnvEvento.evento = new List<XSD.TEvento> { evento }.ToArray();

            // The second serialization carries evento.Signature, so the returned node is the
            // signed batch passed to NFCe_RegistrarEvento.
            return XmlController.CreateXmlDoc(EnvEvento, true, false);
        }

        /// <summary>
        /// Same flow as CancelarNota, but only event codes 135 and 136 are accepted.
        /// </summary>
        public override RetEventos CartaCorrecao(ReqCartaCorrecao Correcao)
        {
            var conteller = new NFeController(_config);
            XmlNode xml = getXMLCartaCorrecao(Correcao);
            var response = conteller.NFCe_RegistrarEvento(xml);
            var retorno = new RetEventos();
            if (response.cStat == "128")
            {
                var xmlRetorno = new XSD.TRetEnvEvento();

                xmlRetorno = (XSD.TRetEnvEvento)XmlController.CreateObject(response.respXML.OuterXml, xmlRetorno);
                var cStat = xmlRetorno.retEvento.FirstOrDefault().infEvento.cStat;

                var proc = new XSD.TProcEvento();
                var enviarEvento = new XSD.TEnvEvento();
                enviarEvento = (XSD.TEnvEvento)XmlController.CreateObject(xml.OuterXml, enviarEvento);

                proc.evento = enviarEvento.evento.FirstOrDefault();
                proc.retEvento = xmlRetorno.retEvento.FirstOrDefault();

                proc.versao = enviarEvento.versao;
                var XMLProc = XmlController.CreateXmlDoc(proc, true, false);

                if (cStat == "135" || cStat == "136")
                {
                    retorno.CodigoSucesso = xmlRetorno.retEvento.FirstOrDefault().infEvento.cStat;
                    retorno.MensagemSucesso = xmlRetorno.retEvento.FirstOrDefault().infEvento.xMotivo;
                    retorno.XMLRetornoSucesso = XMLProc;
                    retorno.ChaveAcesso = xmlRetorno.retEvento.FirstOrDefault().infEvento.chNFe.Replace("NFe", "");
                    retorno.DataHoraRetornoSucesso = Convert.ToDateTime(xmlRetorno.retEvento.FirstOrDefault().infEvento.dhRegEvento);
                    retorno.ProtocoloRetorno = xmlRetorno.retEvento.FirstOrDefault().infEvento.nProt;
                    retorno.CodigoEvento = xmlRetorno.retEvento.FirstOrDefault().infEvento.tpEvento;
                    retorno.SequenciaEvento = Convert.ToInt32(xmlRetorno.retEvento.FirstOrDefault().infEvento.nSeqEvento);
                    return retorno;
                }
                retorno.Autorizado = false;
                retorno.ListaErros.Add(new Erro { Codigo = xmlRetorno.retEvento.FirstOrDefault().infEvento.cStat, Descricao = xmlRetorno.retEvento.FirstOrDefault().infEvento.xMotivo });
                return retorno;
            }
            retorno.Autorizado = false;
            retorno.ListaErros.Add(new Erro { Codigo = response.cStat, Descricao = response.xMotivo });
            return retorno;
        }

        /// <summary>
        /// Builds and signs a correction-letter event. Unlike cancellation, the sequence number
        /// comes from the request, so repeated letters for one key differ by SequencialEvento.
        /// </summary>
        private XmlNode getXMLCartaCorrecao(ReqCartaCorrecao Correcao)
        {
            string chave = Correcao.ChaveAcesso;
            var cOrgao = chave.Substring(0, 2);
            var cnpj = chave.Substring(6, 14);
            var modelo = "110110";
            var versao = "1.00";
            var EnvEvento = new XSD.TEnvEvento();
            EnvEvento.idLote = "1";
            EnvEvento.versao = versao;
            var evento = new XSD.TEvento();
            evento.versao = versao;
            evento.infEvento = new XSD.TEventoInfEvento();
            // The Id pads the sequence to two digits while nSeqEvento stays unpadded; e.g. 3 gives
            // "…03" in the Id and "3" in nSeqEvento, and 100 would give three digits.
            evento.infEvento.Id = "ID" + modelo + chave + Correcao.SequencialEvento.ToString("00");
            evento.infEvento.cOrgao = (XSD.TCOrgaoIBGE)XmlController.getEnum(typeof(XSD.TCOrgaoIBGE), cOrgao);
            evento.infEvento.tpAmb = (XSD.TAmb)XmlController.getEnum(typeof(XSD.TAmb), _config.tpAmb);
            evento.infEvento.ItemElementName = XSD.ItemChoiceType7.CNPJ;
            evento.infEvento.Item = cnpj;
            evento.infEvento.chNFe = chave;
            evento.infEvento.dhEvento = DateTime.Now.ToString("yyyy-MM-ddTHH:mm:sszzz");
            evento.infEvento.tpEvento = modelo;
            evento.infEvento.nSeqEvento = Correcao.SequencialEvento.ToString();
            evento.infEvento.verEvento = versao;
            evento.infEvento.detEvento = new XSD.TEventoInfEventoDetEvento();


            XmlDocument is_xml = new XmlDocument();
            List<XmlElement> textos = new List<XmlElement>();
            List<XmlAttribute> xatts = new List<XmlAttribute>();
            //atributo
            XmlAttribute attNumeroItem = is_xml.CreateAttribute("versao");
            attNumeroItem.Value = versao;
            xatts.Add(attNumeroItem);

            XmlElement descEvento = is_xml.CreateElement("descEvento", "http://www.portalfiscal.inf.br/nfe");
            descEvento.InnerText = "Carta de Correcao";
            XmlElement corr = is_xml.CreateElement("xCorrecao", "http://www.portalfiscal.inf.br/nfe");
            // The correction text is trimmed; a null CartaDeCorrecao throws here.
            corr.InnerText = Correcao.CartaDeCorrecao.Trim();
            XmlElement xCondUso = is_xml.CreateElement("xCondUso", "http://www.portalfiscal.inf.br/nfe");
            // Fixed text sent unchanged with every correction letter, placed after xCorrecao.
            xCondUso.InnerText = "A Carta de Correcao e disciplinada pelo paragrafo 1o-A do art. 7o do Convenio S/N, de 15 de dezembro de 1970 e pode ser utilizada para regularizacao de erro ocorrido na emissao de documento fiscal, desde que o erro nao esteja relacionado com: I - as variaveis que determinam o valor do imposto tais como: base de calculo, aliquota, diferenca de preco, quantidade, valor da operacao ou da prestacao; II - a correcao de dados cadastrais que implique mudanca do remetente ou do destinatario; III - a data de emissao ou de saida.";

            textos.Add(descEvento);
            textos.Add(corr);
            textos.Add(xCondUso);

            evento.infEvento.detEvento.AnyAttr = xatts.ToArray();
            evento.infEvento.detEvento.Any = textos.ToArray();

            EnvEvento.evento = new List<XSD.TEvento> { evento }.ToArray();
            var XML = XmlController.CreateXmlDoc(EnvEvento, true, false);

            // Sign first, then copy the signature into evento and serialize again, as the
            // cancellation builder does.
            var reference = "#" + evento.infEvento.Id;
            var certificadoDigital = new CertificadoController().getCertificado(_config.Certificado, _config.CertificadoTipo, _config.CertificadoSenha, true);
            evento.Signature = (XSD.SignatureType)XmlController.CreateObject(XmlController.AssinarXml(XML, reference, certificadoDigital).OuterXml, new XSD.SignatureType());


            EnvEvento.evento = new List<XSD.TEvento> { evento }.ToArray();
            return XmlController.CreateXmlDoc(EnvEvento, true, false);
        }
    }
}
