/*
 * Wraps the SEFAZ client for layout 3.10 NF-e web services: status, taxpayer registry lookup,
 * access-key and receipt queries, number-range voiding and cancellation. Each public method builds
 * a fresh client from the stored configuration, sends one request and maps the returned cStat onto
 * a RetBase-style result. Listed success codes fill the Sucesso fields; any other code sets
 * Autorizado to false and adds one Erro with cStat and xMotivo. Voiding and cancellation first
 * build and sign their request XML with the configured certificate.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Xml;
using System.Security.Cryptography.X509Certificates;
using System.Reflection;
using System.IO;
using NFeManager.Integracao.Commom;

namespace NFeManager.Integracao.Controllers.Services
{
    // NFeController here is 016's SEFAZ client, not this part's facade of the same name.
    using NFeController = NFeManager.API.Controllers.NFeController;
    [Obsolete("Fora do AR")]
    internal partial class NFe_310 : Abstraction.NF_Abstracao
    {
        private const string vXML = "3.10";
        private string _VersaoProcesso;

        private NFeManager.API.Models.NFeConfigModel _config { get; set; }

        /// <summary>
        /// Resolves to an XSDs/3_10 folder beside the running assembly, ending in a separator so a
        /// file name can be appended directly, e.g. "/app/bin/XSDs/3_10/".
        /// </summary>
        private string LocalXSD = Path.Combine(Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location), "XSDs", "3_10") + Path.DirectorySeparatorChar;
        private const string enviNFeXSD = "enviNFe_v3.10.xsd";

        public NFe_310(API.Models.NFeConfigModel config)
        {
            _config = config;
            // The version string is read once per instance and kept for the instance's lifetime.
            _VersaoProcesso = Util.VersaoAplicativo();
        }

        public override Models.RetBase ConsultarStatusServico(string UF)
        {
            // A new client is created on every call, and the only state it gets is _config.
            var nfeController = new NFeManager.API.Controllers.NFeController(_config);
            var resposta = nfeController.NFe_StatusServico(UF);

            var retorno = new Models.RetBase();
            // Only these three codes count as success, and only then is respXML deserialized to
            // read dhRecbto.
            if (resposta.cStat == "107" || resposta.cStat == "108" || resposta.cStat == "109")
            {
                var xmlretorno = new NFeManager.API.Models.XSD.TRetConsStatServ();
                xmlretorno = (NFeManager.API.Models.XSD.TRetConsStatServ)NFeManager.API.Controllers.XmlController.CreateObject(resposta.respXML.OuterXml, xmlretorno);

                retorno.DataHoraRetornoSucesso = Convert.ToDateTime(xmlretorno.dhRecbto);
                retorno.CodigoSucesso = resposta.cStat;
                retorno.MensagemSucesso = resposta.xMotivo;
                retorno.XMLRetornoSucesso = resposta.respXML;
            }
            else
            {
                retorno.Autorizado = false;
                retorno.ListaErros.Add(new Models.Erro()
                {
                    Codigo = resposta.cStat,
                    Descricao = resposta.xMotivo
                });
            }
            return retorno;
        }

        /// <summary>
        /// Success is cStat 111 or 112, and each infCad entry in the response becomes one
        /// CadastroContribuinte. CadContribuinte is only created on success, so on error it keeps
        /// whatever the model gives it by default.
        /// </summary>
        public override Models.RetConsultaCadastro ConsultarCadastro(string UF, string CNPJ = null, string CPF = null, string InscricaoEstadual = null)
        {
            var nfeController = new NFeManager.API.Controllers.NFeController(_config);
            var resposta = nfeController.NFe_ConsultaCadastro(UF, CNPJ, CPF, InscricaoEstadual);

            var retorno = new Models.RetConsultaCadastro();
            if (resposta.cStat == "111" || resposta.cStat == "112")
            {
                var xmlretorno = new NFeManager.API.Models.XSD.TRetConsCad();
                xmlretorno = (NFeManager.API.Models.XSD.TRetConsCad)NFeManager.API.Controllers.XmlController.CreateObject(resposta.respXML.OuterXml, xmlretorno);

                retorno.DataHoraRetornoSucesso = Convert.ToDateTime(xmlretorno.infCons.dhCons);
                retorno.CodigoSucesso = resposta.cStat;
                retorno.MensagemSucesso = resposta.xMotivo;
                retorno.XMLRetornoSucesso = resposta.respXML;
                retorno.CadContribuinte = new List<Models.CadastroContribuinte>();

                foreach (var inf in xmlretorno.infCons.infCad)
                {
                    var cad = new Models.CadastroContribuinte();
                    cad.InscricaoEstadual = inf.IE;
                    // The schema's choice element puts either CNPJ or CPF in Item, and
                    // ItemElementName says which. The matching field gets the value and the other
                    // is left null.
                    cad.CNPJ = (inf.ItemElementName == NFeManager.API.Models.XSD.ItemChoiceType11.CNPJ) ? inf.Item : null;
                    cad.CPF = (inf.ItemElementName == NFeManager.API.Models.XSD.ItemChoiceType11.CPF) ? inf.Item : null;
                    cad.UF = inf.UF.ToString();
                    // Only cSit Item0 counts as not enabled, and every other situation value
                    // counts as enabled.
                    cad.ContribuinteHabilitado = (inf.cSit == NFeManager.API.Models.XSD.TRetConsCadInfConsInfCadCSit.Item0) ? false : true;
                    cad.CredenciadoParaEmitirNFe = CredenciadoParaEmitirNFe(inf.indCredNFe);
                    cad.CredenciadoParaEmitirCTe = CredenciadoParaEmitirCTe(inf.indCredCTe);
                    cad.RazaoSocial = inf.xNome;
                    cad.NomeFantasia = inf.xFant;
                    cad.RegimeApuracaoICMS = inf.xRegApur;
                    cad.CNAEPrincipal = inf.CNAE;

                    // Optional dates come with a *Specified flag from the XML serializer. Checking
                    // it keeps an absent element from being copied as a default DateTime.
                    if (inf.dIniAtivSpecified)
                        cad.DataInicioAtividade = inf.dIniAtiv;
                    if (inf.dUltSitSpecified)
                        cad.DataUltimaModificacaoCadastral = inf.dUltSit;
                    if (inf.dBaixaSpecified)
                        cad.DataBaixaContribuinte = inf.dBaixa;

                    cad.InscricaoEstadualUnico = inf.IEUnica;
                    cad.InscricaoEstadualAtual = inf.IEAtual;

                    // The address block is optional, and when it is null every Endereco* field is
                    // left unset.
                    if (inf.ender != null)
                    {
                        cad.EnderecoLogradouro = inf.ender.xLgr;
                        cad.EnderecoNumero = inf.ender.nro;
                        cad.EnderecoComplemento = inf.ender.xCpl;
                        cad.EnderecoBairro = inf.ender.xBairro;
                        cad.EnderecoCodigoCidade = inf.ender.cMun;
                        cad.EnderecoCidade = inf.ender.xMun;
                        cad.EnderecoCEP = inf.ender.CEP;
                    }
                    retorno.CadContribuinte.Add(cad);
                }
            }
            else
            {
                retorno.Autorizado = false;
                retorno.ListaErros.Add(new Models.Erro()
                {
                    Codigo = resposta.cStat,
                    Descricao = resposta.xMotivo
                });
            }
            return retorno;
        }
        /// <summary>
        /// Turns the NF-e credential indicator into a numbered label. A value outside Item0 to
        /// Item4 falls through and returns an empty string.
        /// </summary>
        private string CredenciadoParaEmitirNFe(NFeManager.API.Models.XSD.TRetConsCadInfConsInfCadIndCredNFe Codigo)
        {
            switch (Codigo)
            {
                case NFeManager.API.Models.XSD.TRetConsCadInfConsInfCadIndCredNFe.Item0:
                    return "0 - Não credenciado para emissão da NF-e";
                case NFeManager.API.Models.XSD.TRetConsCadInfConsInfCadIndCredNFe.Item1:
                    return "1 - Credenciado";
                case NFeManager.API.Models.XSD.TRetConsCadInfConsInfCadIndCredNFe.Item2:
                    return "2 - Credenciado com obrigatoriedade para todas operações";
                case NFeManager.API.Models.XSD.TRetConsCadInfConsInfCadIndCredNFe.Item3:
                    return "3 - Credenciado com obrigatoriedade parcial";
                case NFeManager.API.Models.XSD.TRetConsCadInfConsInfCadIndCredNFe.Item4:
                    return "4 – a SEFAZ não fornece a informação";
            }
            return "";
        }
        /// <summary>
        /// Same mapping as the NF-e version, for the CT-e credential indicator, with the same
        /// empty-string fallback.
        /// </summary>
        private string CredenciadoParaEmitirCTe(NFeManager.API.Models.XSD.TRetConsCadInfConsInfCadIndCredCTe Codigo)
        {
            switch (Codigo)
            {
                case NFeManager.API.Models.XSD.TRetConsCadInfConsInfCadIndCredCTe.Item0:
                    return "0 - Não credenciado para emissão da CT-e";
                case NFeManager.API.Models.XSD.TRetConsCadInfConsInfCadIndCredCTe.Item1:
                    return "1 - Credenciado";
                case NFeManager.API.Models.XSD.TRetConsCadInfConsInfCadIndCredCTe.Item2:
                    return "2 - Credenciado com obrigatoriedade para todas operações";
                case NFeManager.API.Models.XSD.TRetConsCadInfConsInfCadIndCredCTe.Item3:
                    return "3 - Credenciado com obrigatoriedade parcial";
                case NFeManager.API.Models.XSD.TRetConsCadInfConsInfCadIndCredCTe.Item4:
                    return "4 – a SEFAZ não fornece a informação";
            }
            return "";
        }

        public override Models.RetEventos ConsultarChaveAcesso(string ChaveDeAcesso, bool CapturarChaveCorretaNoErro = false)
        {
            var nfeController = new NFeManager.API.Controllers.NFeController(_config);
            var resposta = nfeController.NFe_ConsultarChave(ChaveDeAcesso);

            var retorno = new Models.RetEventos();
            // Codes 100, 101 and 110 are all successes, and 110 is the only one that also marks
            // the note as Denegada.
            if (resposta.cStat == "100" || resposta.cStat == "101" || resposta.cStat == "110")
            {
                retorno.ChaveAcesso = resposta.chNFe;
                retorno.ProtocoloRetorno = resposta.nProtNFe;
                retorno.Denegada = (resposta.cStat == "110") ? true : false;
                retorno.DataHoraRetornoSucesso = Convert.ToDateTime(resposta.dhReciboNFe);
                retorno.CodigoSucesso = resposta.cStat;
                retorno.MensagemSucesso = resposta.xMotivo;
                retorno.XMLRetornoSucesso = resposta.respXML;
                // The digest is converted only when the response carries one, otherwise
                // DigestValueRetorno stays null.
                retorno.DigestValueRetorno = (resposta.DigestValue == null) ? null : Util.ToStringFromByteArrayNonAscii(resposta.DigestValue);
            }
            else
            {
                // Only for cStat 613, and only when the caller asks for it, the key is taken from
                // the error text and queried again. The recursive call passes false, so at most
                // one extra query happens.
                if (resposta.cStat == "613" & CapturarChaveCorretaNoErro)
                {
                    string ChaveCorreta;

                    //Chave da Nota fora da base
                    int indexchave = resposta.xMotivo.IndexOf("[");
                    // Takes the 44 characters right after the first "[" in xMotivo. For example,
                    // "…[" followed by a 44-digit key and "]" yields that key.
                    ChaveCorreta = resposta.xMotivo.Substring(indexchave + 1, 44);

                    //Se no campo [] do Erro 613 não tiver nenhuma informação, pegar somente os números do Erro 613 do campo nMotivo
                    if (string.IsNullOrEmpty(ChaveCorreta.SomenteNumeros()))
                        ChaveCorreta = resposta.xMotivo.SomenteNumeros();

                    //Apenas uma vez pode chamar a consulta da chave novamente = false
                    return ConsultarChaveAcesso(ChaveCorreta, false);  //Cuidado para não virar um looping infinito
                }

                // Reached for any non-success code, and also for 613 when
                // CapturarChaveCorretaNoErro is false.
                retorno.Autorizado = false;
                retorno.ListaErros.Add(new Models.Erro()
                {
                    Codigo = resposta.cStat,
                    Descricao = resposta.xMotivo
                });
            }
            return retorno;
        }
        public override Models.RetBase ConsultarRecibo(string NumeroRecibo, bool Contingencia = false)
        {
            var nfeController = new NFeManager.API.Controllers.NFeController(_config);
            NFeManager.API.Models.NFeRetornoModel resposta;
            // The Contingencia flag only chooses which client endpoint is queried, and the
            // response handling below is the same either way.
            if (!Contingencia)
                resposta = nfeController.NFe_ConsultarRecibo(NumeroRecibo);
            else
                resposta = nfeController.NFe_ConsultarReciboContingencia(NumeroRecibo);


            var retorno = new Models.RetBase();
            // Here both 104 and 105 count as success. The overload that takes a ReqNotaFiscal
            // tells them apart instead.
            if (resposta.cStat == "104" || resposta.cStat == "105")
            {
                retorno.CodigoSucesso = resposta.cStat;
                retorno.MensagemSucesso = resposta.xMotivo;
                retorno.XMLRetornoSucesso = resposta.respXML;
            }
            else
            {
                // The error copy of the response XML is cut to its first 8100 characters. A
                // 10000-character response keeps characters 0 to 8099.
                string XmlRetorno = resposta.respXML.OuterXml;
                if (XmlRetorno != null && XmlRetorno.Length > 8100)
                    XmlRetorno = XmlRetorno.Substring(0, 8100);

                retorno.Autorizado = false;
                retorno.ListaErros.Add(new Models.Erro()
                {
                    Codigo = resposta.cStat,
                    Descricao = resposta.xMotivo,
                    XMLRetorno = XmlRetorno
                });
            }
            return retorno;
        }
        public override Models.RetEventos ConsultarRecibo(Models.ReqNotaFiscal nf, string NumeroRecibo)
        {
            var nfeController = new NFeManager.API.Controllers.NFeController(_config);
            NFeManager.API.Models.NFeRetornoModel resposta;
            // Only Emissao1 uses the normal receipt query, and every other emission type uses the
            // contingency query.
            if (nf.TipoEmissao == Models.Enums.enumTipoEmissao.Emissao1)
                resposta = nfeController.NFe_ConsultarRecibo(NumeroRecibo);
            else
                resposta = nfeController.NFe_ConsultarReciboContingencia(NumeroRecibo);

            var retorno = new Models.RetEventos();
            if (resposta.cStat == "104")
            {
                retorno.ReciboEmProcessamento = false;
                retorno.CodigoSucesso = resposta.cStat;
                retorno.MensagemSucesso = resposta.xMotivo;
                retorno.XMLRetornoSucesso = resposta.respXML;

                // For 104, the send XML is rebuilt from nf without re-signing it (the false
                // argument). The method returns TratarRetorno104's result for that XML and the
                // response, not the local retorno.
                var xmlenviar = getXmlEnviarNFe(nf, false);
                return TratarRetorno104(xmlenviar, resposta.respXML);
            }
            else if (resposta.cStat == "105")
            {
                // 105 is not reported as an error: no Erro is added, and ReciboEmProcessamento
                // lets the caller tell a pending receipt from a failure.
                retorno.Autorizado = false;
                retorno.ReciboEmProcessamento = true;
            }
            else
            {
                // Same 8100-character cut of the response XML as the other ConsultarRecibo
                // overload.
                string XmlRetorno = resposta.respXML.OuterXml;
                if (XmlRetorno != null && XmlRetorno.Length > 8100)
                    XmlRetorno = XmlRetorno.Substring(0, 8100);

                retorno.Autorizado = false;
                retorno.ReciboEmProcessamento = false;
                retorno.ListaErros.Add(new Models.Erro()
                {
                    Codigo = resposta.cStat,
                    Descricao = resposta.xMotivo,
                    XMLRetorno = XmlRetorno
                });
            }
            return retorno;
        }

        public override Models.RetEventos InutilizarFaixa(Models.ReqInutilizarFaixa DadosInutilizacao)
        {
            var nfeController = new NFeManager.API.Controllers.NFeController(_config);
            // The request is fully built and signed by getXmlInutNFe before anything is sent.
            var resposta = nfeController.NFe_InutilizarFaixa(getXmlInutNFe(DadosInutilizacao));

            var retorno = new Models.RetEventos();
            // Only 102 is success. The response is then deserialized to read the receipt time and
            // protocol number from infInut.
            if (resposta.cStat == "102")
            {
                var respXML = new NFeManager.API.Models.XSD.TRetInutNFe();
                respXML = (NFeManager.API.Models.XSD.TRetInutNFe)NFeManager.API.Controllers.XmlController.CreateObject(resposta.respXML.OuterXml, respXML);

                retorno.CodigoSucesso = resposta.cStat;
                retorno.MensagemSucesso = resposta.xMotivo;
                retorno.XMLRetornoSucesso = resposta.respXML;

                retorno.DataHoraRetornoSucesso = Convert.ToDateTime(respXML.infInut.dhRecbto);
                retorno.ProtocoloRetorno = respXML.infInut.nProt;
            }
            else
            {
                retorno.Autorizado = false;
                retorno.ListaErros.Add(new Models.Erro()
                {
                    Codigo = resposta.cStat,
                    Descricao = resposta.xMotivo
                });
            }
            return retorno;
        }

        /// <summary>
        /// Builds the signed voiding request. The object is serialized once, that XML is signed,
        /// the signature is attached back onto the object, and the object is serialized again, so
        /// the returned node carries the signature.
        /// </summary>
        private XmlNode getXmlInutNFe(Models.ReqInutilizarFaixa Inutilizar)
        {
            var Modelo = "55";
            // The year comes from the local clock as two digits, so it is the year of the call,
            // not anything supplied in the request.
            var Ano = DateTime.Now.ToString("yy");
            // Zero-padded values are only used in the Id. For Serie 1 and numbers 15 to 20 the Id
            // gets "001", "000000015" and "000000020", while serie, nNFIni and nNFFin below get
            // the plain "1", "15" and "20".
            var Serie = Inutilizar.Serie.ToString("000");
            var NumeroInicial = Inutilizar.NumeroInicial.ToString("000000000");
            var NumeroFinal = Inutilizar.NumeroFinal.ToString("000000000");

            var NFeInut = new NFeManager.API.Models.XSD.TInutNFe();
            NFeInut.versao = vXML;
            NFeInut.infInut = new NFeManager.API.Models.XSD.TInutNFeInfInut();
            // The Id is "ID" followed by UF, year, CNPJ, model, series and both padded numbers.
            // The signature below references this value with a leading "#", so it must be set
            // before signing.
            NFeInut.infInut.Id = "ID" + _config.cUF + Ano + Inutilizar.CNPJEmitente + Modelo + Serie + NumeroInicial + NumeroFinal;
            // getEnum turns configuration strings such as tpAmb and cUF into the schema enum
            // values.
            NFeInut.infInut.tpAmb = (NFeManager.API.Models.XSD.TAmb)NFeManager.API.Controllers.XmlController.getEnum(typeof(NFeManager.API.Models.XSD.TAmb), _config.tpAmb);
            NFeInut.infInut.xServ = NFeManager.API.Models.XSD.TInutNFeInfInutXServ.INUTILIZAR;
            NFeInut.infInut.cUF = (NFeManager.API.Models.XSD.TCodUfIBGE)NFeManager.API.Controllers.XmlController.getEnum(typeof(NFeManager.API.Models.XSD.TCodUfIBGE), _config.cUF);
            NFeInut.infInut.ano = Ano;
            NFeInut.infInut.CNPJ = Inutilizar.CNPJEmitente;
            NFeInut.infInut.mod = (NFeManager.API.Models.XSD.TMod)NFeManager.API.Controllers.XmlController.getEnum(typeof(NFeManager.API.Models.XSD.TMod), Modelo);
            NFeInut.infInut.serie = Inutilizar.Serie.ToString();
            NFeInut.infInut.nNFIni = Inutilizar.NumeroInicial.ToString();
            NFeInut.infInut.nNFFin = Inutilizar.NumeroFinal.ToString();
            NFeInut.infInut.xJust = Inutilizar.Justificativa.Trim();

            //Carrega os dados para o XML
            var XMLDOC = API.Controllers.XmlController.CreateXmlDoc(NFeInut, true);

            //Cria a Signature para assinatura
            var id = "#" + NFeInut.infInut.Id;
            // The certificate comes from the configured source, type and password. The same call
            // is used when signing cancellations.
            var cert = new API.Controllers.CertificadoController().getCertificado(_config.Certificado, _config.CertificadoTipo, _config.CertificadoSenha, true);
            // The signed document's Signature element is deserialized into SignatureType so it can
            // sit on the object before the final serialization.
            NFeInut.Signature = (API.Models.XSD.SignatureType)API.Controllers.XmlController.CreateObject(API.Controllers.XmlController.AssinarXml(XMLDOC, id, cert).OuterXml, new API.Models.XSD.SignatureType());

            // Salva os dados no XML com a assinatura gerada
            return API.Controllers.XmlController.CreateXmlDoc(NFeInut, true);
        }

        /// <summary>
        /// Cancellation is checked at two levels. First the batch must return cStat 128, then the
        /// cStat of the first retEvento decides success or error.
        /// </summary>
        public override Models.RetEventos CancelarNota(Models.ReqCancelamento Cancelar)
        {
            var nfeController = new NFeManager.API.Controllers.NFeController(_config);
            var xmlcanc = getXmlCancNFe(Cancelar);

            var resposta = nfeController.NFe_RegistrarEvento(xmlcanc);

            var retorno = new Models.RetEventos();
            if (resposta.cStat == "128")
            {
                var retorno_evento = new NFeManager.API.Models.XSD.TRetEnvEvento();
                retorno_evento = (NFeManager.API.Models.XSD.TRetEnvEvento)NFeManager.API.Controllers.XmlController.CreateObject(resposta.respXML.OuterXml, retorno_evento);
                // Only the first returned event is read, which matches the single event that
                // getXmlCancNFe sends.
                var resposta_evento_cStat = retorno_evento.retEvento.FirstOrDefault().infEvento.cStat;

                //Salvar o proc do evento
                var procevento = new NFeManager.API.Models.XSD.TProcEvento();
                var enviarevento = new NFeManager.API.Models.XSD.TEnvEvento();
                // The signed request is parsed back so its event and versao can be paired with the
                // response in a procEvento document. That document is what the caller gets as
                // XMLRetornoSucesso.
                enviarevento = (NFeManager.API.Models.XSD.TEnvEvento)NFeManager.API.Controllers.XmlController.CreateObject(xmlcanc.OuterXml, enviarevento);
                procevento.evento = enviarevento.evento.FirstOrDefault();
                procevento.retEvento = retorno_evento.retEvento.FirstOrDefault();
                procevento.versao = enviarevento.versao;
                XmlDocument xmlProcEvento = API.Controllers.XmlController.CreateXmlDoc(procevento, true);

                // Event codes 135, 136 and 155 are success. Any other event code becomes an Erro,
                // even though the batch itself was accepted.
                if (resposta_evento_cStat == "135" || resposta_evento_cStat == "136" || resposta_evento_cStat == "155")
                {
                    retorno.CodigoSucesso = retorno_evento.retEvento.FirstOrDefault().infEvento.cStat;
                    retorno.MensagemSucesso = retorno_evento.retEvento.FirstOrDefault().infEvento.xMotivo;
                    retorno.XMLRetornoSucesso = xmlProcEvento;
                    // Any "NFe" text in the returned chNFe is removed, so only the bare key is
                    // stored.
                    retorno.ChaveAcesso = retorno_evento.retEvento.FirstOrDefault().infEvento.chNFe.Replace("NFe", ""); //Limpa a tag NFe da Chave
                    retorno.DataHoraRetornoSucesso = Convert.ToDateTime(retorno_evento.retEvento.FirstOrDefault().infEvento.dhRegEvento);
                    retorno.ProtocoloRetorno = retorno_evento.retEvento.FirstOrDefault().infEvento.nProt;
                    retorno.CodigoEvento = retorno_evento.retEvento.FirstOrDefault().infEvento.tpEvento;
                    // nSeqEvento arrives as text and is parsed to int. Text that is not numeric
                    // makes Convert.ToInt32 throw.
                    retorno.SequenciaEvento = Convert.ToInt32(retorno_evento.retEvento.FirstOrDefault().infEvento.nSeqEvento);
                }
                else
                {
                    retorno.Autorizado = false;
                    retorno.ListaErros.Add(new Models.Erro()
                    {
                        Codigo = retorno_evento.retEvento.FirstOrDefault().infEvento.cStat,
                        Descricao = retorno_evento.retEvento.FirstOrDefault().infEvento.xMotivo
                    });
                }
            }
            else
            {
                retorno.Autorizado = false;
                retorno.ListaErros.Add(new Models.Erro()
                {
                    Codigo = resposta.cStat,
                    Descricao = resposta.xMotivo
                });
            }
            return retorno;
        }
        /// <summary>
        /// The key must be at least 20 characters, because both Substring calls below read from it.
        /// </summary>
        private XmlNode getXmlCancNFe(Models.ReqCancelamento Cancelar)
        {
            var ChaveAcesso = Cancelar.ChaveAcesso;
            var NumeroProtocolo = Cancelar.NumeroProtocolo;
            // The organ code comes from the key's first two characters, and the emitter CNPJ from
            // the 14 characters starting at index 6.
            var UnicaUF = ChaveAcesso.Substring(0, 2);
            var CNPJ = ChaveAcesso.Substring(6, 14);
            var tpEvento = "110111";
            var versao = "1.00";

            var envevent = new NFeManager.API.Models.XSD.TEnvEvento();
            // Each request carries exactly one event with fixed lot "1" and sequence "1".
            envevent.idLote = "1";
            envevent.versao = versao;

            //evento:
            var evento = new NFeManager.API.Models.XSD.TEvento();
            evento.versao = versao;

            //infEvento
            evento.infEvento = new NFeManager.API.Models.XSD.TEventoInfEvento();
            // With a 44-character key the Id is 2 + 6 + 44 + 2 = 54 characters. As with voiding,
            // the signature references it with "#".
            evento.infEvento.Id = "ID" + tpEvento + ChaveAcesso + "01";
            evento.infEvento.cOrgao = (NFeManager.API.Models.XSD.TCOrgaoIBGE)NFeManager.API.Controllers.XmlController.getEnum(typeof(NFeManager.API.Models.XSD.TCOrgaoIBGE), UnicaUF);
            evento.infEvento.tpAmb = (NFeManager.API.Models.XSD.TAmb)NFeManager.API.Controllers.XmlController.getEnum(typeof(NFeManager.API.Models.XSD.TAmb), _config.tpAmb);
            evento.infEvento.ItemElementName = NFeManager.API.Models.XSD.ItemChoiceType7.CNPJ;
            evento.infEvento.Item = CNPJ;
            evento.infEvento.chNFe = ChaveAcesso;
            // The local time is written with its UTC offset, for example ending in "-03:00".
            evento.infEvento.dhEvento = DateTime.Now.ToString("yyyy-MM-ddTHH:mm:sszzz");
            evento.infEvento.tpEvento = tpEvento;
            evento.infEvento.nSeqEvento = "1";
            evento.infEvento.verEvento = versao;

            //detEvento
            var xmlDoc = new XmlDocument();
            var xmlElementList = new List<XmlElement>();
            var xmlAttrList = new List<XmlAttribute>();

            XmlAttribute xmlAttrVersao = xmlDoc.CreateAttribute("versao");
            xmlAttrVersao.Value = versao;
            xmlAttrList.Add(xmlAttrVersao);

            XmlElement xmlDescEvento = xmlDoc.CreateElement("descEvento", "http://www.portalfiscal.inf.br/nfe");
            xmlDescEvento.InnerText = "Cancelamento";

            XmlElement xmlNProt = xmlDoc.CreateElement("nProt", "http://www.portalfiscal.inf.br/nfe");
            xmlNProt.InnerText = Cancelar.NumeroProtocolo;

            XmlElement xmlXJust = xmlDoc.CreateElement("xJust", "http://www.portalfiscal.inf.br/nfe");
            // The justification is trimmed before use, as in the voiding request.
            xmlXJust.InnerText = Cancelar.Justificativa.Trim();


            xmlElementList.Add(xmlDescEvento);
            xmlElementList.Add(xmlNProt);
            xmlElementList.Add(xmlXJust);
            evento.infEvento.detEvento = new NFeManager.API.Models.XSD.TEventoInfEventoDetEvento();
            evento.infEvento.detEvento.AnyAttr = xmlAttrList.ToArray();
            evento.infEvento.detEvento.Any = xmlElementList.ToArray();

            // The event must be in the envelope before the first serialization, because that is
            // the XML that gets signed.
            envevent.evento = new List<NFeManager.API.Models.XSD.TEvento> { evento }.ToArray();

            //Carrega os dados para o XML
            var XMLDOC = API.Controllers.XmlController.CreateXmlDoc(envevent, true);

            //Cria a Signature para assinatura
            var id = "#" + evento.infEvento.Id;
            var cert = new API.Controllers.CertificadoController().getCertificado(_config.Certificado, _config.CertificadoTipo, _config.CertificadoSenha, true);
            // The signature goes on the inner evento, not on the envelope, because the reference
            // points at infEvento's Id.
            evento.Signature = (API.Models.XSD.SignatureType)API.Controllers.XmlController.CreateObject(API.Controllers.XmlController.AssinarXml(XMLDOC, id, cert).OuterXml, new API.Models.XSD.SignatureType());

            // The array is set again with the now-signed evento before the final serialization
            // returned to CancelarNota.
            envevent.evento = new List<NFeManager.API.Models.XSD.TEvento> { evento }.ToArray();

            // Salva os dados no XML com a assinatura gerada
            return API.Controllers.XmlController.CreateXmlDoc(envevent, true);
        }

    }
}
