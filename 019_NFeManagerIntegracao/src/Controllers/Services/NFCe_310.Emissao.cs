using NFeManager.API.Controllers;
using NFeManager.Integracao.Controllers.Services.Abstraction;
using NFeManager.Integracao.Models;
using System;
using System.Linq;
using System.Threading;
using System.Windows.Forms;
using System.Xml;

namespace NFeManager.Integracao.Controllers.Services
{
    // NFeController here is 016's SEFAZ client, not this part's facade of the same name.
    using NFeController = NFeManager.API.Controllers.NFeController;
    partial class NFCe_310 : NF_Abstracao
    {
        /// <summary>
        /// Emite a NF informada conforme os dados informados na classe ReqNotaFiscal
        /// 
        /// Caso o status retornado seja o 103(Lote enviado com sucesso, porém com resposta assíncrona) o sistema aguarda o tempo informado no Retorno e consulta
        /// o recibo informado novamente para verificar se o status foi atualizado em caso positivo o conteúdo do retorno é tratado e retornado.
        /// em caso negativo é retornado o status atual do processamento sem o tempo de espera(Assíncrono)
        /// 
        /// O conteúdo do Status 104(Lote Processado) é tratado com sucesso quando o código for 100(Lote autorizado) em caso diferente é tratado como erro
        /// </summary>
        public override RetEventos EmissaoNF(ReqNotaFiscal nf, bool EnvioSincrono = true)
        {

            var sefaz = new API.Controllers.NFeController(_config);
            var retRequest = new RetEventos();

            var xml = getXmlEnviarNFe(nf, EnvioSincrono);

            retRequest.XmlRequisicao = xml;

            // Schema validation runs before anything is sent, so an invalid XML never reaches the
            // authority. Every schema message becomes its own error entry.
            var LVErrosXSD = XmlController.ValidarXml(xml, LocalXSD + enviNFeXSD);
            if (LVErrosXSD.Count > 0)
            {
                foreach (var erro in LVErrosXSD)
                    retRequest.ListaErros.Add(new Models.Erro { Descricao = erro });

                retRequest.Autorizado = false;
                return retRequest;
            }

            // Any status other than 103 or 104 is returned at once as an error, with the status
            // code and reason from the response.
            var response = sefaz.NFCe_Enviar(xml);

            if (response.cStat == "103")
            {
                var ret = new API.Models.XSD.TRetEnviNFe();
                ret = (API.Models.XSD.TRetEnviNFe)XmlController.CreateObject(response.respXML.OuterXml, ret);

                var tret = new API.Models.XSD.TRetEnviNFeInfRec();
                // When the status is 103, Item is cast to the receipt info. Any other Item type
                // throws InvalidCastException.
                tret = (API.Models.XSD.TRetEnviNFeInfRec)ret.Item;

                var numeroRecibo = tret.nRec;
                // Convert.ToInt32 throws on text that is not an integer. A null tMed gives 0, so
                // only the 100 ms margin is waited.
                var tempoConsulta = Convert.ToInt32(tret.tMed);
                // tMed is in seconds. It is turned into milliseconds plus a 100 ms margin, for
                // example tMed 3 gives a wait of 3100 ms. The calling thread is blocked for this
                // time.
                System.Threading.Thread.Sleep(tempoConsulta * 1000 + 100);

                var retRecibo = ConsultarRecibo(numeroRecibo, false);

                if (retRecibo.CodigoSucesso == "104")
                    return TratarRetorno104(xml, retRecibo.XMLRetornoSucesso);
                else if (retRecibo.CodigoSucesso == "105")
                {
                    // 105 means the batch is still being processed. A second wait of twice tMed (3
                    // s gives 6000 ms) is followed by one more query. That result goes to
                    // TratarRetorno104 only when its status is 104; otherwise its status and errors are returned.
                    System.Threading.Thread.Sleep(tempoConsulta * 2000);
                    var retRecibo2 = ConsultarRecibo(numeroRecibo, false);
                    if (retRecibo2.CodigoSucesso != "104")
                    {
                        retRequest.Autorizado = false;
                        retRequest.CodigoSucesso = retRecibo2.CodigoSucesso;
                        retRequest.MensagemSucesso = retRecibo2.MensagemSucesso;
                        retRequest.ListaErros.AddRange(retRecibo2.ListaErros);
                        return retRequest;
                    }
                    return TratarRetorno104(xml, retRecibo2.XMLRetornoSucesso);
                }
                else
                {
                    retRequest.Autorizado = false;
                    retRequest.ListaErros.AddRange(retRecibo.ListaErros);
                    return retRequest;
                }
            }
            else if (response.cStat == "104")
                return TratarRetorno104(xml, response.respXML);
            else
            {
                retRequest.Autorizado = false;
                retRequest.ListaErros.Add(new Models.Erro { Codigo = response.cStat, Descricao = response.xMotivo });
                return retRequest;
            }
        }

        /// <summary>
        /// Emite a NF de modo Assincrono (depois de emitida retorna o numero do recibo e o tempo de consulta)
        /// </summary>
        public override RetEventos EmissaoNFAssincrono(ReqNotaFiscal nf)
        {
            var sefaz = new API.Controllers.NFeController(_config);
            var retRequest = new RetEventos();

            // The XML is always built for asynchronous sending here, whatever the caller would
            // choose for synchronous emission.
            var xml = getXmlEnviarNFe(nf, false);

            retRequest.XmlRequisicao = xml;

            var LVErrosXSD = XmlController.ValidarXml(xml, LocalXSD + enviNFeXSD);
            if (LVErrosXSD.Count > 0)
            {
                foreach (var erro in LVErrosXSD)
                    retRequest.ListaErros.Add(new Models.Erro { Descricao = erro });

                retRequest.Autorizado = false;
                return retRequest;
            }

            var response = sefaz.NFCe_Enviar(xml);

            if (response.cStat == "103")
            {
                var ret = new API.Models.XSD.TRetEnviNFe();
                ret = (API.Models.XSD.TRetEnviNFe)XmlController.CreateObject(response.respXML.OuterXml, ret);

                var tret = new API.Models.XSD.TRetEnviNFeInfRec();
                tret = (API.Models.XSD.TRetEnviNFeInfRec)ret.Item;

                var numeroRecibo = tret.nRec;
                var tempoConsulta = Convert.ToInt32(tret.tMed);

                // A receipt is not an authorization. The caller has to query NumeroRecibo after
                // TempoConsultaAssincrono seconds to get the final result.
                retRequest.Autorizado = false;
                retRequest.EhRecibo = true;
                retRequest.NumeroRecibo = numeroRecibo;
                retRequest.TempoConsultaAssincrono = tempoConsulta;
                retRequest.CodigoSucesso = response.cStat;
                retRequest.MensagemSucesso = response.xMotivo;
                retRequest.XMLRetornoSucesso = response.respXML;

                return retRequest;

            }
            else if (response.cStat == "104")
                return TratarRetorno104(xml, response.respXML);
            else
            {
                retRequest.Autorizado = false;
                retRequest.ListaErros.Add(new Models.Erro { Codigo = response.cStat, Descricao = response.xMotivo });
                return retRequest;
            }
        }

        /// <summary>
        /// Trata o retorno do Status 104(Lote Processado) quando o código for 100(Lote autorizado)
        /// retorna os dados formatados caso contrario retorna os dados do erro
        /// </summary>
        private RetEventos TratarRetorno104(XmlNode reqXML, XmlNode retornoXML)
        {
            var retRequest = new RetEventos();
            retRequest.XmlRequisicao = reqXML;
            API.Models.XSD.TProtNFe protNFe = new API.Models.XSD.TProtNFe();

            // The response is first read as a send response whose Item is the protocol. If that
            // cast or parse throws, the same XML is read as a receipt query response and its first
            // protocol is used. A query response with no protocol leaves protNFe null, and reading
            // infProt below then throws.
            try
            {
                var objRetorno = new API.Models.XSD.TRetEnviNFe();
                objRetorno = (API.Models.XSD.TRetEnviNFe)XmlController.CreateObject(retornoXML.OuterXml, objRetorno);
                protNFe = (API.Models.XSD.TProtNFe)objRetorno.Item;
            }
            catch (Exception)
            {
                var objRetorno = new API.Models.XSD.TRetConsReciNFe();
                objRetorno = (API.Models.XSD.TRetConsReciNFe)XmlController.CreateObject(retornoXML.OuterXml, objRetorno);
                protNFe = objRetorno.protNFe.FirstOrDefault();
            }

            var nfe = new API.Models.XSD.TNfeProc();
            var reqNFe = new API.Models.XSD.TEnviNFe();
            reqNFe = (API.Models.XSD.TEnviNFe)XmlController.CreateObject(reqXML.OuterXml, reqNFe);

            var itemNFE = new API.Models.XSD.TNFe();

            // The stored invoice is the first NFe of the sent batch together with the returned
            // protocol, under the version of the sent batch.
            nfe.NFe = reqNFe.NFe.FirstOrDefault();
            nfe.protNFe = protNFe;
            nfe.versao = reqNFe.versao;

            var xmlNFe = XmlController.CreateXmlDoc(nfe, true, false);

            // Only 100 and 150 take the authorized path; this method never sets Autorizado itself,
            // so that flag keeps whatever RetEventos starts with. 110 and 301 to 303 are denials:
            // the key, protocol and combined XML are still filled in, but Denegada is set and the
            // status is also added as an error.
            switch (protNFe.infProt.cStat)
            {
                case ("100"):
                case ("150"):
                    retRequest.CodigoSucesso = protNFe.infProt.cStat;
                    retRequest.MensagemSucesso = protNFe.infProt.xMotivo;
                    retRequest.XMLRetornoSucesso = xmlNFe;
                    // The "NFe" prefix is removed so that only the access key digits are stored.
                    retRequest.ChaveAcesso = protNFe.infProt.chNFe.Replace("NFe", "");
                    retRequest.DataHoraEmissao = Convert.ToDateTime(nfe.NFe.infNFe.ide.dhEmi);
                    retRequest.DataHoraRetornoSucesso = Convert.ToDateTime(protNFe.infProt.dhRecbto);
                    retRequest.ProtocoloRetorno = protNFe.infProt.nProt;
                    retRequest.DigestValueRetorno = Util.ToStringFromByteArrayNonAscii(protNFe.infProt.digVal);
                    break;
                case ("110"):
                case ("301"):
                case ("302"):
                case ("303"):
                    //Denegado
                    retRequest.Autorizado = false;
                    retRequest.Denegada = true;
                    retRequest.XMLRetornoSucesso = xmlNFe;
                    retRequest.ChaveAcesso = protNFe.infProt.chNFe.Replace("NFe", "");
                    retRequest.DataHoraEmissao = Convert.ToDateTime(nfe.NFe.infNFe.ide.dhEmi);
                    retRequest.DataHoraRetornoSucesso = Convert.ToDateTime(protNFe.infProt.dhRecbto);
                    retRequest.ProtocoloRetorno = protNFe.infProt.nProt;
                    retRequest.DigestValueRetorno = Util.ToStringFromByteArrayNonAscii(protNFe.infProt.digVal);
                    retRequest.ListaErros.Add(new Models.Erro { Codigo = protNFe.infProt.cStat, Descricao = protNFe.infProt.xMotivo });
                    break;
                default:
                    retRequest.Autorizado = false;
                    retRequest.ListaErros.Add(new Models.Erro { Codigo = protNFe.infProt.cStat, Descricao = protNFe.infProt.xMotivo });
                    break;
            }

            return retRequest;
        }

    }
}
