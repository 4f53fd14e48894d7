/*
 * Builds NFC-e distribution XML by pairing each request XML, rebuilt from the request objects
 * through getXmlEnviarNFe, getXmlCancNFe or getXmlInutNFe, with the authority's return into a
 * single nfeProc, procEvento or procInutNFe document. It also produces stand-alone request XML,
 * with the two note-sending variants first validated against the schema at LocalXSD + enviNFeXSD.
 * The overload taking a RetEventos rebuilds a situation-query return from stored fields,
 * serializes it and hands it to the XmlNode overload, so both paths build the result the same way.
 * Shared settings such as _config.tpAmb, vXML and the schema paths come from the base class or
 * other partial files.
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
using System.Xml;

namespace NFeManager.Integracao.Controllers.Services
{
    internal partial class NFCe_400 : NF_Abstracao
    {
        /// <summary>
        /// Rebuilds the signed note with synchronous set to false, deserializes it and the
        /// situation return, then wraps the first NFe and the returned protNFe in a TNfeProc whose
        /// versao is copied from the protocol.
        /// </summary>
        public override RetEventos MontarXMLDistribuicao(ReqNotaFiscal nf, XmlNode RetConsSituacao_AutorizacaoDaNF)
        {
            RetEventos ret = new RetEventos();
            //Montar nota processada
            XmlNode reqXML = getXmlEnviarNFe(nf, false);
            TEnviNFe EnviNFe = new TEnviNFe();
            EnviNFe = (TEnviNFe)XmlController.CreateObject(reqXML.OuterXml, EnviNFe);
            TNFe nfe = new TNFe();
            // Only the first NFe of the batch is used; if the batch were empty, nfe would be null
            // and the reads of nfe further down would throw.
            nfe = EnviNFe.NFe.FirstOrDefault();
            //Retorno da da nota
            TRetConsSitNFe RetSitNFe = new TRetConsSitNFe();
            RetSitNFe = (TRetConsSitNFe)XmlController.CreateObject(RetConsSituacao_AutorizacaoDaNF.OuterXml, RetSitNFe);
            TProtNFe ProtNFe = new TProtNFe();
            ProtNFe = RetSitNFe.protNFe;

            TNfeProc proc = new TNfeProc();
            proc.NFe = nfe;
            proc.protNFe = ProtNFe;
            proc.versao = ProtNFe.versao;

            ret.Autorizado = true;
            // Removes the "NFe" prefix from the key in the protocol, so "NFe" followed by digits
            // becomes just the digits.
            ret.ChaveAcesso = ProtNFe.infProt.chNFe.Replace("NFe", "");
            ret.ProtocoloRetorno = ProtNFe.infProt.nProt;

            // The status is read from the outer situation return, not from infProt, and only "110"
            // turns the result into denied with Autorizado false; every other code keeps
            // Autorizado true.
            if (RetSitNFe.cStat == "110")
            {
                ret.Denegada = true;
                ret.Autorizado = false;
            }

            // Convert.ToDateTime parses the text with the current culture; a null string yields
            // DateTime.MinValue instead of throwing.
            ret.DataHoraEmissao = Convert.ToDateTime(proc.NFe.infNFe.ide.dhEmi);
            ret.DataHoraRetornoSucesso = Convert.ToDateTime(ProtNFe.infProt.dhRecbto);
            ret.CodigoSucesso = ProtNFe.infProt.cStat;
            ret.MensagemSucesso = ProtNFe.infProt.xMotivo;
            ret.XMLRetornoSucesso = XmlController.CreateXmlDoc(proc, true, false);
            // digVal is optional in the protocol, so it is converted to text only when present.
            if (ProtNFe.infProt.digVal != null)
                ret.DigestValueRetorno = Util.ToStringFromByteArrayNonAscii(ProtNFe.infProt.digVal);
            // Only DigestValue is checked for null here; Signature, SignedInfo and Reference must
            // already exist on the rebuilt note.
            if (nfe.Signature.SignedInfo.Reference.DigestValue != null)
                ret.DigestValueRequisicao = Util.ToStringFromByteArrayNonAscii(nfe.Signature.SignedInfo.Reference.DigestValue);

            return ret;
        }
        /// <summary>
        /// Used when only the stored RetEventos fields are available: they are turned back into a
        /// TRetConsSitNFe, which is then serialized and passed to the XmlNode overload.
        /// </summary>
        public override RetEventos MontarXMLDistribuicao(ReqNotaFiscal nf, RetEventos RetConsSituacao_AutorizacaoDaNF)
        {
            // Montar um XML de retorno com os dados salvos para poder passar no metodo anterior e montar o XML.
            TRetConsSitNFe RetConsSituacao = new TRetConsSitNFe();
            TProtNFe protNFe = new TProtNFe();

            protNFe.infProt = new TProtNFeInfProt();
            protNFe.infProt.chNFe = RetConsSituacao_AutorizacaoDaNF.ChaveAcesso;
            protNFe.infProt.cStat = RetConsSituacao_AutorizacaoDaNF.CodigoSucesso;
            // The format keeps the UTC offset, giving text such as "…T14:30:00-03:00"; a null date
            // stays null and later parses to DateTime.MinValue.
            protNFe.infProt.dhRecbto = RetConsSituacao_AutorizacaoDaNF.DataHoraRetornoSucesso?.ToString("yyyy-MM-ddTHH:mm:sszzz");
            // The environment type comes from the current configuration, not from the stored
            // result.
            protNFe.infProt.tpAmb = (TAmb)XmlController.getEnum(typeof(TAmb), _config.tpAmb);
            if (!string.IsNullOrEmpty(RetConsSituacao_AutorizacaoDaNF.DigestValueRetorno))
                protNFe.infProt.digVal = Util.ToByteArrayNonAsciiFromString(RetConsSituacao_AutorizacaoDaNF.DigestValueRetorno);
            protNFe.infProt.nProt = RetConsSituacao_AutorizacaoDaNF.ProtocoloRetorno;
            // Five known codes get fixed motive texts; any other code reuses the stored
            // MensagemSucesso.
            switch (RetConsSituacao_AutorizacaoDaNF.CodigoSucesso)
            {
                case "100":
                    protNFe.infProt.xMotivo = "Autorizado o uso da NF-e"; break;
                case "101":
                    protNFe.infProt.xMotivo = "Cancelamento de NF-e homologado"; break;
                case "110":
                    protNFe.infProt.xMotivo = "Uso Denegado"; break;
                case "150":
                    protNFe.infProt.xMotivo = "Autorizado o uso da NF-e, autorização fora de prazo"; break;
                case "151":
                    protNFe.infProt.xMotivo = "Cancelamento de NF-e homologado fora de prazo"; break;
                default:
                    protNFe.infProt.xMotivo = RetConsSituacao_AutorizacaoDaNF.MensagemSucesso;
                    break;
            }
            protNFe.infProt.verAplic = Util.VersaoAplicativo();
            // This versao becomes proc.versao in the other overload, so the distribution XML
            // carries the version of this class, vXML.
            protNFe.versao = vXML;

            RetConsSituacao.protNFe = protNFe;
            // Copying the code to the outer cStat is what lets the "110" denied check in the other
            // overload fire.
            RetConsSituacao.cStat = RetConsSituacao_AutorizacaoDaNF.CodigoSucesso;

            XmlDocument doc = XmlController.CreateXmlDoc(RetConsSituacao, true, false);
            XmlNode node = doc;

            return MontarXMLDistribuicao(nf, node);
        }
        /// <summary>
        /// Regenerates the cancellation event request, deserializes the stored
        /// RetCancelamento.XMLRetornoSucesso as a raw event return, and pairs the first evento with
        /// the first retEvento in a TProcEvento whose versao comes from the request.
        /// </summary>
        public override RetEventos MontarXMLDistribuicaoCancelamento(ReqCancelamento Cancelar, RetEventos RetCancelamento)
        {
            //Montar o XML para o processamento do XML com distribuição.
            XmlNode resposta = getXmlCancNFe(Cancelar);

            TRetEnvEvento RetEnviar = new TRetEnvEvento();
            // XMLRetornoSucesso must hold the authority's event return itself; its first retEvento
            // supplies every status field below.
            RetEnviar = (TRetEnvEvento)XmlController.CreateObject(RetCancelamento.XMLRetornoSucesso.OuterXml, RetEnviar);
            string cStat = RetEnviar.retEvento.FirstOrDefault().infEvento.cStat;

            TProcEvento procEvento = new TProcEvento();
            TEnvEvento EnvEvento = new TEnvEvento();
            EnvEvento = (TEnvEvento)XmlController.CreateObject(resposta.OuterXml, EnvEvento);
            procEvento.evento = EnvEvento.evento.FirstOrDefault();
            procEvento.retEvento = RetEnviar.retEvento.FirstOrDefault();
            procEvento.versao = EnvEvento.versao;

            XmlDocument doc = XmlController.CreateXmlDoc(procEvento, true, false);

            // Autorizado is set to true here without looking at the returned cStat.
            RetEventos ret = new RetEventos()
            {
                Autorizado = true,
                ChaveAcesso = Cancelar.ChaveAcesso,
                XmlRequisicao = resposta,
                XMLRetornoSucesso = doc,
                CodigoEvento = procEvento.retEvento.infEvento.tpEvento,
                DataHoraEmissao = Cancelar.DataHoraCancelamento,
                CodigoSucesso = procEvento.retEvento.infEvento.cStat,
                MensagemSucesso = procEvento.retEvento.infEvento.xMotivo,
                ProtocoloRetorno = procEvento.retEvento.infEvento.nProt,
                SequenciaEvento = (!string.IsNullOrEmpty(procEvento.retEvento.infEvento.nSeqEvento)) ? Convert.ToInt16(procEvento.retEvento.infEvento.nSeqEvento) : 1,
                DataHoraRetornoSucesso = Convert.ToDateTime(RetEnviar.retEvento.FirstOrDefault().infEvento.dhRegEvento),
            };
            return ret;
        }
        /// <summary>
        /// Pairs the regenerated inutNFe request with the stored return in a TProcInutNFe whose
        /// versao is taken from the request.
        /// </summary>
        public override RetEventos MontarXMLDistribuicaoInutilizacao(ReqInutilizarFaixa Inutilizar, RetEventos RetInutilizacao)
        {
            //Montar o XML para o processamento do XML com distribuição.
            XmlNode resposta = getXmlInutNFe(Inutilizar);

            TInutNFe inutilizar = new TInutNFe();
            inutilizar = (TInutNFe)XmlController.CreateObject(resposta.OuterXml, inutilizar);
            TRetInutNFe retInutilizar = new TRetInutNFe();
            retInutilizar = (TRetInutNFe)XmlController.CreateObject(RetInutilizacao.XMLRetornoSucesso.OuterXml, retInutilizar);

            TProcInutNFe procInut = new TProcInutNFe();
            procInut.inutNFe = inutilizar;
            procInut.retInutNFe = retInutilizar;
            procInut.versao = inutilizar.versao;

            RetEventos ret = new RetEventos();
            ret.XMLRetornoSucesso = XmlController.CreateXmlDoc(procInut, true, false);
            // The code and message come from the stored RetEventos, while the date and protocol
            // come from the parsed infInut.
            ret.CodigoSucesso = RetInutilizacao.CodigoSucesso;
            ret.MensagemSucesso = RetInutilizacao.MensagemSucesso;
            ret.DataHoraRetornoSucesso = Convert.ToDateTime(retInutilizar.infInut.dhRecbto);
            ret.ProtocoloRetorno = retInutilizar.infInut.nProt;
            ret.ChaveAcesso = RetInutilizacao.ChaveAcesso;
            return ret;
        }
        /// <summary>
        /// Every schema message becomes an Erro with Codigo "XSD", and the method returns at once
        /// with Valido false.
        /// </summary>
        public override RetXMLAvulso GerarXMLAvulso(ReqNotaFiscal nf)
        {
            RetXMLAvulso resultado = new RetXMLAvulso();
            XmlNode reqXML = getXmlEnviarNFe(nf, false);
            List<string> validacao = XmlController.ValidarXml(reqXML, LocalXSD + enviNFeXSD);
            if (validacao.Count > 0)
            {
                foreach (var item in validacao)
                    resultado.ListaErros.Add(new Erro() { Codigo = "XSD", Descricao = item });

                resultado.Valido = false;
                return resultado;
            }
            else
            {
                TEnviNFe EnviNFe = new TEnviNFe();
                EnviNFe = (TEnviNFe)XmlController.CreateObject(reqXML.OuterXml, EnviNFe);
                TNFe nfe = new TNFe();
                nfe = EnviNFe.NFe.FirstOrDefault();

                resultado.ChaveAcesso = nfe.infNFe.Id.Replace("NFe", "");
                resultado.XMLRequisicao = XmlController.CreateXmlDoc(nfe, true, false);
                resultado.DigestValueRequisicao = Util.ToStringFromByteArrayNonAscii(nfe.Signature.SignedInfo.Reference.DigestValue);
                return resultado;
            }
        }
        /// <summary>
        /// Differs from GerarXMLAvulso in passing Sincrono to the builder and in serializing the
        /// whole enviNFe batch, with OmitirCabecalhoXML given as the first CreateXmlDoc flag.
        /// </summary>
        public override RetXMLAvulso GerarXMLAvulsoEnvio(ReqNotaFiscal nf, bool Sincrono, bool OmitirCabecalhoXML)
        {
            RetXMLAvulso resultado = new RetXMLAvulso();
            XmlNode reqXML = getXmlEnviarNFe(nf, Sincrono);
            List<string> validacao = XmlController.ValidarXml(reqXML, LocalXSD + enviNFeXSD);
            if (validacao.Count > 0)
            {
                foreach (var item in validacao)
                    resultado.ListaErros.Add(new Erro() { Codigo = "XSD", Descricao = item });

                resultado.Valido = false;
                return resultado;
            }
            else
            {
                TEnviNFe EnviNFe = new TEnviNFe();
                EnviNFe = (TEnviNFe)XmlController.CreateObject(reqXML.OuterXml, EnviNFe);
                TNFe nfe = new TNFe();
                nfe = EnviNFe.NFe.FirstOrDefault();

                resultado.ChaveAcesso = nfe.infNFe.Id.Replace("NFe", "");
                resultado.XMLRequisicao = XmlController.CreateXmlDoc(EnviNFe, OmitirCabecalhoXML, false);
                resultado.DigestValueRequisicao = Util.ToStringFromByteArrayNonAscii(nfe.Signature.SignedInfo.Reference.DigestValue);
                return resultado;
            }
        }
        /// <summary>
        /// Returns the cancellation request node as built, without schema validation, and takes the
        /// key from the request.
        /// </summary>
        public override RetXMLAvulso GerarXMLAvulsoCancelamento(ReqCancelamento Cancelar, bool OmitirCabecalhoXML)
        {
            RetXMLAvulso resultado = new RetXMLAvulso();
            XmlNode reqXML = getXmlCancNFe(Cancelar);
            resultado.ChaveAcesso = Cancelar.ChaveAcesso;
            resultado.XMLRequisicao = reqXML;
            return resultado;
        }
        /// <summary>
        /// Returns the inutilization request node as built; no key is set on the result.
        /// </summary>
        public override RetXMLAvulso GerarXMLAvulsoInutilizacao(ReqInutilizarFaixa Inutilizar, bool OmitirCabecalhoXML)
        {
            RetXMLAvulso resultado = new RetXMLAvulso();
            XmlNode reqXML = getXmlInutNFe(Inutilizar);
            resultado.XMLRequisicao = reqXML;
            return resultado;
        }
        /// <summary>
        /// Verificar e acrescentar um namespace caso ele falte
        /// </summary>
        /// <param name="reqXML"></param>
        /// <returns></returns>
        private XmlNode AdicionarNamespaceFaltante(XmlNode reqXML)
        {
            // The attribute is created on this same document before LoadXml replaces the content,
            // so it can still be appended to the loaded nodes.
            XmlDocument doc = new XmlDocument();
            string nameSpace = "http://www.portalfiscal.inf.br/nfe";
            XmlAttribute NovoNamespace = doc.CreateAttribute("xmlns", "http://www.w3.org/2000/xmlns/");
            NovoNamespace.Value = nameSpace;
            doc.LoadXml(reqXML.OuterXml);
            // ChildNodes[1] assumes the XML declaration sits at index 0; the child that receives
            // the namespace is picked by position, index 2 under enviNFe and index 0 under
            // nfeProc, and any other root leaves the document unchanged.
            string nome = doc.ChildNodes[1].Name;
            if (nome == "enviNFe")
                doc.ChildNodes[1].ChildNodes[2].Attributes.Append(NovoNamespace);
            else if (nome == "nfeProc")
                doc.ChildNodes[1].ChildNodes[0].Attributes.Append(NovoNamespace);

            return XmlController.CreateXmlDoc(doc, true, false);
        }
    }
}
