/*
 * Runs NF-e layout 4.00 operations against the SEFAZ web-service client: status check, taxpayer
 * registry lookup, access-key query, batch receipt query, number-range voiding and cancellation.
 * Each public method creates a new NFeController from the shared _config, makes one NFe4_ call and
 * sorts the outcome by cStat. The listed success codes fill the success fields of a RetBase or
 * RetEventos. Any other code sets Autorizado to false and adds an Erro carrying cStat and xMotivo.
 * Voiding and cancellation first build and sign their request XML with the configured certificate.
 * On success they combine the request and the response into one processed document.
 */
using NFeManager.Integracao.Controllers.Services.Abstraction;
using NFeManager.Integracao.Models;
using NFeManager.API.Models;
using System;
using NFeManager.Integracao.Commom;
using System.IO;
using System.Reflection;
using System.Collections.Generic;
using NFeManager.API.Controllers;
using System.Xml;
using System.Linq;
using XSD = NFeManager.API.Models.XSD;
using XSD4 = NFeManager.API.Models.XSD4;
using NFeManager.Integracao.Models.XSD4;

namespace NFeManager.Integracao.Controllers.Services
{
    // NFeController here is 016's SEFAZ client, not this part's facade of the same name.
    using NFeController = NFeManager.API.Controllers.NFeController;
    internal partial class NFe_400 : NF_Abstracao
    {
        /// <summary>
        /// Layout version written into the versao attribute of the voiding request.
        /// </summary>
        private const string vXML = "4.00";
        /// <summary>
        /// Application version read once in the constructor through Util.VersaoAplicativo.
        /// </summary>
        private string _VersaoProcesso;
        /// <summary>
        /// Folder path that always ends with a directory separator, so a schema file name such as
        /// enviNFeXSD can be appended directly.
        /// </summary>
        private string LocalXSD;
        private const string enviNFeXSD = "enviNFe_v4.00.xsd";
        /// <summary>
        /// Supplies cUF, tpAmb and the certificate fields to the request builders, and is passed
        /// unchanged to every NFeController this class creates.
        /// </summary>
        private NFeConfigModel _config { get; set; }

        #region Construtor
        public NFe_400(NFeConfigModel config)
        {
            // Builds the path of the XSDs/4_00 folder beside the running assembly. The trailing
            // separator makes the path ready for concatenation with a file name.
            LocalXSD = Path.Combine(Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location), "XSDs", "4_00") + Path.DirectorySeparatorChar;
            _config = config;
            _VersaoProcesso = Util.VersaoAplicativo();
        }
        #endregion

        #region Consultar Status Serviço
        public override RetBase ConsultarStatusServico(string UF)
        {
            var _service = new NFeController(_config);
            var result = _service.NFe4_StatusServico(UF);
            RetBase ret = new RetBase();
            // All three codes count as an answered query, so the success fields are filled even
            // for the last two. Callers must read CodigoSucesso to tell them apart.
            if (result.cStat == "107" || result.cStat == "108" || result.cStat == "109")
            {
                var r = new XSD4.TRetConsStatServ();
                r = (XSD4.TRetConsStatServ)XmlController.CreateObject(result.respXML.OuterXml, r);

                // Convert.ToDateTime gives DateTime.MinValue for a null dhRecbto and throws on
                // text it cannot parse.
                ret.DataHoraRetornoSucesso = Convert.ToDateTime(r.dhRecbto);
                ret.CodigoSucesso = result.cStat;
                ret.MensagemSucesso = result.xMotivo;
                ret.XMLRetornoSucesso = result.respXML;
            }
            else
            {
                ret.Autorizado = false;
                ret.ListaErros.Add(new Erro
                {
                    Codigo = result.cStat,
                    Descricao = result.xMotivo
                });
            }
            return ret;
        }
        #endregion

        #region Consultar Cadastro
        public override RetConsultaCadastro ConsultarCadastro(string UF, string CNPJ = null, string CPF = null, string InscricaoEstadual = null)
        {
            var _service = new NFeController(_config);
            var result = _service.NFe4_ConsultaCadastro(UF, CNPJ, CPF, InscricaoEstadual);
            RetConsultaCadastro ret = new RetConsultaCadastro();
            // Only these two codes lead to mapping the registry entries. Every infCad entry in the
            // response becomes one CadastroContribuinte, in response order.
            if (result.cStat == "111" || result.cStat == "112")
            {
                var r = new XSD.TRetConsCad();
                r = (XSD.TRetConsCad)XmlController.CreateObject(result.respXML.OuterXml, r);

                ret.DataHoraRetornoSucesso = Convert.ToDateTime(r.infCons.dhCons);
                ret.CodigoSucesso = result.cStat;
                ret.MensagemSucesso = result.xMotivo;
                ret.XMLRetornoSucesso = result.respXML;
                ret.CadContribuinte = new List<CadastroContribuinte>();
                foreach (XSD.TRetConsCadInfConsInfCad item in r.infCons.infCad)
                {
                    CadastroContribuinte cadastro = new CadastroContribuinte();
                    cadastro.InscricaoEstadual = item.IE;
                    // The deserialized choice element keeps either a CNPJ or a CPF in Item, and
                    // ItemElementName says which one. The field that does not match stays null.
                    cadastro.CNPJ = item.ItemElementName == XSD.ItemChoiceType11.CNPJ ? item.Item : null;
                    cadastro.CPF = item.ItemElementName == XSD.ItemChoiceType11.CPF ? item.Item : null;
                    cadastro.UF = item.UF.ToString();
                    // Only cSit Item0 marks the taxpayer as not enabled. Every other situation
                    // value counts as enabled.
                    cadastro.ContribuinteHabilitado = item.cSit == XSD.TRetConsCadInfConsInfCadCSit.Item0 ? false : true;
                    cadastro.CredenciadoParaEmitirNFe = CredenciadoParaEmitirNFe(item.indCredNFe);
                    cadastro.CredenciadoParaEmitirCTe = CredenciadoParaEmitirCTe(item.indCredCTe);
                    cadastro.RazaoSocial = item.xNome;
                    cadastro.NomeFantasia = item.xFant;
                    cadastro.RegimeApuracaoICMS = item.xRegApur;
                    cadastro.CNAEPrincipal = item.CNAE;
                    // The *Specified flags show whether the optional date was present in the XML.
                    // Without these checks an absent date would be copied as the default DateTime.
                    if (item.dIniAtivSpecified)
                        cadastro.DataInicioAtividade = item.dIniAtiv;
                    if (item.dUltSitSpecified)
                        cadastro.DataUltimaModificacaoCadastral = item.dUltSit;
                    if (item.dBaixaSpecified)
                        cadastro.DataBaixaContribuinte = item.dBaixa;
                    cadastro.InscricaoEstadualUnico = item.IEUnica;
                    cadastro.InscricaoEstadualAtual = item.IEAtual;
                    // The address block is optional in the response. When it is absent, all
                    // Endereco* fields are left unset.
                    if (item.ender != null)
                    {
                        cadastro.EnderecoLogradouro = item.ender.xLgr;
                        cadastro.EnderecoNumero = item.ender.nro;
                        cadastro.EnderecoComplemento = item.ender.xCpl;
                        cadastro.EnderecoBairro = item.ender.xBairro;
                        cadastro.EnderecoCodigoCidade = item.ender.cMun;
                        cadastro.EnderecoCidade = item.ender.xMun;
                        cadastro.EnderecoCEP = item.ender.CEP;
                    }
                    ret.CadContribuinte.Add(cadastro);
                }
            }
            else
            {
                ret.Autorizado = false;
                ret.ListaErros.Add(new Erro
                {
                    Codigo = result.cStat,
                    Descricao = result.xMotivo
                });
            }
            return ret;
        }

        /// <summary>
        /// Turns the NF-e credential indicator into display text that starts with its numeric code.
        /// A value outside Item0 to Item4 returns an empty string.
        /// </summary>
        private string CredenciadoParaEmitirNFe(XSD.TRetConsCadInfConsInfCadIndCredNFe Codigo)
        {
            switch (Codigo)
            {
                case XSD.TRetConsCadInfConsInfCadIndCredNFe.Item0:
                    return "0 - Não credenciado para emissão da NF-e";
                case XSD.TRetConsCadInfConsInfCadIndCredNFe.Item1:
                    return "1 - Credenciado";
                case XSD.TRetConsCadInfConsInfCadIndCredNFe.Item2:
                    return "2 - Credenciado com obrigatoriedade para todas operações";
                case XSD.TRetConsCadInfConsInfCadIndCredNFe.Item3:
                    return "3 - Credenciado com obrigatoriedade parcial";
                case XSD.TRetConsCadInfConsInfCadIndCredNFe.Item4:
                    return "4 – a SEFAZ não fornece a informação";
            }
            return "";
        }

        /// <summary>
        /// Same mapping as CredenciadoParaEmitirNFe, applied to the CT-e credential indicator.
        /// </summary>
        private string CredenciadoParaEmitirCTe(XSD.TRetConsCadInfConsInfCadIndCredCTe Codigo)
        {
            switch (Codigo)
            {
                case XSD.TRetConsCadInfConsInfCadIndCredCTe.Item0:
                    return "0 - Não credenciado para emissão da CT-e";
                case XSD.TRetConsCadInfConsInfCadIndCredCTe.Item1:
                    return "1 - Credenciado";
                case XSD.TRetConsCadInfConsInfCadIndCredCTe.Item2:
                    return "2 - Credenciado com obrigatoriedade para todas operações";
                case XSD.TRetConsCadInfConsInfCadIndCredCTe.Item3:
                    return "3 - Credenciado com obrigatoriedade parcial";
                case XSD.TRetConsCadInfConsInfCadIndCredCTe.Item4:
                    return "4 – a SEFAZ não fornece a informação";
            }
            return "";
        }
        #endregion

        #region Consultar XML NF-e
        /// <summary>
        /// Queries the status of a note by its access key. Codes 100, 101 and 110 count as found.
        /// Code 110 also sets Denegada, so a denied note still comes back through the success path.
        /// </summary>
        public override RetEventos ConsultarChaveAcesso(string ChaveDeAcesso, bool CapturarChaveCorretaNoErro = false)
        {
            var _service = new NFeController(_config);
            var result = _service.NFe4_ConsultarChave(ChaveDeAcesso);
            RetEventos ret = new RetEventos();
            if (result.cStat == "100" || result.cStat == "101" || result.cStat == "110")
            {
                ret.ChaveAcesso = result.chNFe;
                ret.ProtocoloRetorno = result.nProtNFe;
                ret.Denegada = result.cStat == "110" ? true : false;
                ret.DataHoraRetornoSucesso = Convert.ToDateTime(result.dhReciboNFe);
                ret.CodigoSucesso = result.cStat;
                ret.MensagemSucesso = result.xMotivo;
                ret.XMLRetornoSucesso = result.respXML;
                // Converts the digest bytes to text only when the response carried a digest value,
                // otherwise the field stays null.
                ret.DigestValueRetorno = result.DigestValue == null ? null : Util.ToStringFromByteArrayNonAscii(result.DigestValue);
            }
            else
            {
                // When the caller opts in, a 613 rejection is taken to carry the correct key
                // inside the message. The method then retries with that key.
                if (result.cStat == "613" && CapturarChaveCorretaNoErro)
                {
                    string ChaveCorreta;
                    // Takes the 44 characters after the first '['. If there is no bracket, IndexOf
                    // returns -1 and the cut starts at position 0. Fewer than 44 remaining
                    // characters make Substring throw.
                    int PosicaoIndex = result.xMotivo.IndexOf("[");
                    ChaveCorreta = result.xMotivo.Substring(PosicaoIndex + 1, 44);
                    // If the cut holds no digits at all, the key falls back to every digit found
                    // in the whole message.
                    if (String.IsNullOrEmpty(ChaveCorreta.SomenteNumeros()))
                        ChaveCorreta = result.xMotivo.SomenteNumeros();
                    // The retry passes false, so a second 613 is reported as an error and the
                    // recursion stops after one extra call.
                    return ConsultarChaveAcesso(ChaveCorreta, false);
                }

                ret.Autorizado = false;
                ret.ListaErros.Add(new Erro
                {
                    Codigo = result.cStat,
                    Descricao = result.xMotivo
                });
            }
            return ret;
        }
        #endregion

        #region Consultar Recibo
        /// <summary>
        /// Contingencia picks which of the two receipt services is queried. Codes 103, 104 and 105
        /// all count as success, and this overload does no further parsing of the response.
        /// </summary>
        public override RetBase ConsultarRecibo(string NumeroRecibo, bool Contingencia = false)
        {
            var _service = new NFeController(_config);
            NFeRetornoModel result;
            if (Contingencia == false)
                result = _service.NFe4_ConsultarRecibo(NumeroRecibo);
            else
                result = _service.NFe4_ConsultarReciboContingencia(NumeroRecibo);

            RetBase ret = new RetBase();
            if (result.cStat == "104" || result.cStat == "105" || result.cStat == "103")
            {
                ret.CodigoSucesso = result.cStat;
                ret.MensagemSucesso = result.xMotivo;
                ret.XMLRetornoSucesso = result.respXML;
            }
            else
            {
                string x = result.respXML.OuterXml;
                // Only the first 8100 characters of the response XML are kept in the error. For
                // example, a 10000-character response is cut to characters 0 to 8099.
                if (x != null && x.Length > 8100)
                    x = x.Substring(0, 8100);

                ret.Autorizado = false;
                ret.ListaErros.Add(new Erro
                {
                    Codigo = result.cStat,
                    Descricao = result.xMotivo,
                    XMLRetorno = x
                });
            }
            return ret;
        }
        /// <summary>
        /// Looks up a batch receipt for a known note. The service is chosen from the note's
        /// emission type.
        /// </summary>
        public override RetEventos ConsultarRecibo(ReqNotaFiscal nf, string NumeroRecibo)
        {
            var _service = new NFeController(_config);
            NFeRetornoModel result;
            // A note sent in contingency is looked up at the contingency service it was sent to.
            if (nf.TipoEmissao == Models.Enums.enumTipoEmissao.Emissao1)
                result = _service.NFe4_ConsultarRecibo(NumeroRecibo);
            else
                result = _service.NFe4_ConsultarReciboContingencia(NumeroRecibo);

            RetEventos ret = new RetEventos();
            // For 104 the returned object comes entirely from TratarRetorno104. That method gets
            // the send document rebuilt by getXmlEnviarNFe(nf, false) together with the receipt
            // response.
            if (result.cStat == "104")
            {
                ret.ReciboEmProcessamento = false;
                ret.CodigoSucesso = result.cStat;
                ret.MensagemSucesso = result.xMotivo;
                ret.XMLRetornoSucesso = result.respXML;

                XmlNode Documento = getXmlEnviarNFe(nf, false);
                return TratarRetorno104(Documento, result.respXML);
            }
            else if (result.cStat == "105")
            {
                ret.Autorizado = false;
                ret.ReciboEmProcessamento = true;
            }
            else
            {
                // Same 8100-character cut of the response XML as in the other overload.
                string x = result.respXML.OuterXml;
                if (x != null && x.Length > 8100)
                    x = x.Substring(0, 8100);
                ret.Autorizado = false;
                ret.ReciboEmProcessamento = false;
                ret.ListaErros.Add(new Erro
                {
                    Codigo = result.cStat,
                    Descricao = result.xMotivo,
                    XMLRetorno = x
                });
            }
            return ret;
        }
        #endregion

        #region Inutilizar Faixa
        /// <summary>
        /// Voids a range of note numbers. The signed request built by getXmlInutNFe is sent as is.
        /// Only on 102 are the request and the response deserialized to build the combined
        /// processed document.
        /// </summary>
        public override RetEventos InutilizarFaixa(ReqInutilizarFaixa DadosInutilizacao)
        {
            var _service = new NFeController(_config);
            var Documento = getXmlInutNFe(DadosInutilizacao);
            var result = _service.NFe4_InutilizarFaixa(Documento);

            RetEventos ret = new RetEventos();
            if (result.cStat == "102") //Inutilizado com sucesso
            {
                var r = new XSD4.TInutNFe();
                r = (XSD4.TInutNFe)XmlController.CreateObject(Documento.OuterXml, r);

                var rs = new XSD4.TRetInutNFe();
                rs = (XSD4.TRetInutNFe)XmlController.CreateObject(result.respXML.OuterXml, rs);

                //Processar o XML de uso
                var p = new TProcInutNFe();
                p.inutNFe = r;
                p.retInutNFe = rs;
                p.versao = r.versao;

                // The access key reported for a voiding is the request Id without its "ID" prefix,
                // which identifies the range.
                ret.ChaveAcesso = r.infInut.Id.Replace("ID", "");
                // Serializes the combination of the signed request and the SEFAZ answer as the
                // document to keep.
                ret.XMLRetornoSucesso = XmlController.CreateXmlDoc(p, true, false);
                ret.CodigoSucesso = result.cStat;
                ret.MensagemSucesso = result.xMotivo;
                // Date and protocol come from the deserialized response, not from result, because
                // the voiding response carries them inside infInut.
                ret.DataHoraRetornoSucesso = Convert.ToDateTime(rs.infInut.dhRecbto);
                ret.ProtocoloRetorno = rs.infInut.nProt;
            }
            else
            {
                ret.Autorizado = false;
                ret.ListaErros.Add(new Erro
                {
                    Codigo = result.cStat,
                    Descricao = result.xMotivo
                });
            }
            return ret;
        }
        /// <summary>
        /// Builds and signs the voiding request for model 55 with the emitter UF and environment
        /// taken from _config.
        /// </summary>
        private XmlNode getXmlInutNFe(ReqInutilizarFaixa Inutilizar)
        {

            string tpMod = "55";
            // The year is the current two-digit year from the local clock. It is used both in the
            // Id and in the ano element.
            string ano = System.DateTime.Now.ToString("yy");
            string serie = Inutilizar.Serie.ToString("000");
            string nNFIni = Inutilizar.NumeroInicial.ToString("000000000");
            string nNFFin = Inutilizar.NumeroFinal.ToString("000000000");
            var inutilizacaoNota = new XSD4.TInutNFe();
            inutilizacaoNota.versao = vXML;
            inutilizacaoNota.infInut = new XSD4.TInutNFeInfInut();
            // The Id joins fixed-width parts. For example, series 1 and numbers 10 to 20 give
            // "001", "000000010" and "000000020" after cUF, year, CNPJ and "55". The serie, nNFIni
            // and nNFFin elements below use plain ToString instead, so they read "1", "10" and
            // "20".
            inutilizacaoNota.infInut.Id = "ID" + _config.cUF + ano + Inutilizar.CNPJEmitente + tpMod + serie + nNFIni + nNFFin;
            inutilizacaoNota.infInut.tpAmb = (XSD4.TAmb)XmlController.getEnum(typeof(XSD4.TAmb), _config.tpAmb);
            inutilizacaoNota.infInut.xServ = XSD4.TInutNFeInfInutXServ.INUTILIZAR;
            inutilizacaoNota.infInut.cUF = (XSD4.TCodUfIBGE)XmlController.getEnum(typeof(XSD4.TCodUfIBGE), _config.cUF);
            inutilizacaoNota.infInut.ano = ano;
            inutilizacaoNota.infInut.CNPJ = Inutilizar.CNPJEmitente;
            inutilizacaoNota.infInut.mod = (XSD4.TMod)XmlController.getEnum(typeof(XSD4.TMod), tpMod);
            inutilizacaoNota.infInut.serie = Inutilizar.Serie.ToString();
            inutilizacaoNota.infInut.nNFIni = Inutilizar.NumeroInicial.ToString();
            inutilizacaoNota.infInut.nNFFin = Inutilizar.NumeroFinal.ToString();
            inutilizacaoNota.infInut.xJust = Inutilizar.Justificativa.Trim();

            // The object is serialized once so the signature can be computed over the document.
            // The signature reference "#"+Id selects the infInut element carrying that Id.
            XmlDocument doc = XmlController.CreateXmlDoc(inutilizacaoNota, true, false);
            string Reference = "#" + inutilizacaoNota.infInut.Id;
            var cert = new CertificadoController().getCertificado(_config.Certificado, _config.CertificadoTipo, _config.CertificadoSenha, true);

            // The signature produced on the XML is turned back into an object and attached to the
            // request. Any change to inutilizacaoNota after this step would no longer match the
            // signature.
            inutilizacaoNota.Signature = (XSD4.SignatureType)XmlController.CreateObject(XmlController.AssinarXml(doc, Reference, cert).OuterXml, new XSD4.SignatureType());

            // Serializes again so that the returned document contains the signature.
            return XmlController.CreateXmlDoc(inutilizacaoNota, true, false);
        }
        #endregion

        #region Cancelar Nota
        public override RetEventos CancelarNota(ReqCancelamento Cancelar)
        {
            var _service = new NFeController(_config);
            var Documento = getXmlCancNFe(Cancelar);
            var result = _service.NFe4_RegistrarEvento(Documento);

            RetEventos ret = new RetEventos();
            // 128 only means the batch was accepted. Whether the cancellation itself was
            // registered is decided by the cStat of the first event response below.
            if (result.cStat == "128") //Aceitou o evento. 135-Evento registrado e vinculado a NF-e OU 155-Cancelamento fora do prazo OU 136-Evento registrado, mas nÆo vinculado ao NF-e
            {
                var r = new XSD4.TRetEnvEvento();
                r = (XSD4.TRetEnvEvento)XmlController.CreateObject(result.respXML.OuterXml, r);

                // Only the first event response is read. The request built by getXmlCancNFe always
                // holds exactly one event.
                string cStat = r.retEvento.FirstOrDefault().infEvento.cStat;
                
                //Processar o XML de uso para gravar
                var p = new XSD4.TProcEvento();
                // The sent document is deserialized back so that its signed event can be paired
                // with the response in a TProcEvento.
                var env = new TEnvEvento();
                env = (TEnvEvento)XmlController.CreateObject(Documento.OuterXml, env);
                p.evento = env.evento.FirstOrDefault();
                p.retEvento = r.retEvento.FirstOrDefault();
                p.versao = env.versao;
                XmlDocument xml = XmlController.CreateXmlDoc(p, true, false);

                if (cStat == "135" || cStat == "136" || cStat == "155")
                {
                    ret.CodigoSucesso = r.retEvento.FirstOrDefault().infEvento.cStat;
                    ret.MensagemSucesso = r.retEvento.FirstOrDefault().infEvento.xMotivo;
                    ret.XMLRetornoSucesso = xml;
                    // The access key is returned without the "NFe" prefix.
                    ret.ChaveAcesso = r.retEvento.FirstOrDefault().infEvento.chNFe.Replace("NFe", "");
                    ret.DataHoraRetornoSucesso = Convert.ToDateTime(r.retEvento.FirstOrDefault().infEvento.dhRegEvento);
                    ret.ProtocoloRetorno = r.retEvento.FirstOrDefault().infEvento.nProt;
                    ret.CodigoEvento = r.retEvento.FirstOrDefault().infEvento.tpEvento;
                    // The event sequence arrives as text and is converted to int. Text that is not
                    // numeric makes Convert.ToInt32 throw.
                    ret.SequenciaEvento = Convert.ToInt32(r.retEvento.FirstOrDefault().infEvento.nSeqEvento);
                }
                else
                {
                    ret.Autorizado = false;
                    ret.ListaErros.Add(new Erro
                    {
                        Codigo = r.retEvento.FirstOrDefault().infEvento.cStat,
                        Descricao = r.retEvento.FirstOrDefault().infEvento.xMotivo
                    });
                }
            }
            else
            {
                ret.Autorizado = false;
                ret.ListaErros.Add(new Erro { Codigo = result.cStat, Descricao = result.xMotivo });
            }
            return ret;
        }

        #region Método para gerar XML de Cancelamento
        /// <summary>
        /// Builds and signs the cancellation event for one note. The organ code and the issuer CNPJ
        /// are taken from the access key, not from _config.
        /// </summary>
        private XmlNode getXmlCancNFe(ReqCancelamento Cancelar)
        {

            string chaveAcesso = Cancelar.ChaveAcesso;
            string protocolo = Cancelar.NumeroProtocolo;
            // In the standard 44-digit key layout, characters 0 to 1 are the UF code and
            // characters 6 to 19 are the issuer CNPJ.
            string cOrgaoUF = chaveAcesso.Substring(0, 2);
            string cnpj = chaveAcesso.Substring(6, 14);
            // Despite its name, this holds the cancellation event type code, used both in the Id
            // and in tpEvento.
            string cStat = "110111";
            string versao = "1.00";

            #region Montar XML
            var evento = new TEnvEvento();
            // Batch id and event sequence are fixed, so every request sends a single event with
            // sequence 1.
            evento.idLote = "1";
            evento.versao = versao;

            var infEvento = new XSD4.TEvento();
            infEvento.versao = versao;
            infEvento.infEvento = new XSD4.TEventoInfEvento();
            // The Id ends with "01", the two-digit form of the fixed nSeqEvento "1" set below.
            infEvento.infEvento.Id = "ID" + cStat + chaveAcesso + "01";
            infEvento.infEvento.cOrgao = (XSD4.TCOrgaoIBGE)XmlController.getEnum(typeof(XSD4.TCOrgaoIBGE), cOrgaoUF);
            infEvento.infEvento.tpAmb = (XSD4.TAmb)XmlController.getEnum(typeof(XSD4.TAmb), _config.tpAmb);
            infEvento.infEvento.ItemElementName = XSD4.ItemChoiceType9.CNPJ;
            infEvento.infEvento.Item = cnpj;
            infEvento.infEvento.chNFe = chaveAcesso;
            // Local time with its UTC offset, in the form yyyy-MM-ddTHH:mm:ss followed by an
            // offset such as -03:00.
            infEvento.infEvento.dhEvento = System.DateTime.Now.ToString("yyyy-MM-ddTHH:mm:sszzz");
            infEvento.infEvento.tpEvento = cStat;
            infEvento.infEvento.nSeqEvento = "1";
            infEvento.infEvento.verEvento = versao;

            #region Montando a lista de elementos do evento
            // detEvento is an open Any/AnyAttr content. Its attribute and child elements are
            // therefore built by hand as raw XML nodes.
            XmlDocument xmlDoc = new XmlDocument();
            List<XmlElement> _Lista = new List<XmlElement>();
            List<XmlAttribute> _ListaAtrib = new List<XmlAttribute>();

            XmlAttribute att1 = xmlDoc.CreateAttribute("versao");
            att1.Value = versao;
            _ListaAtrib.Add(att1);

            //Faz a Lista com os dados do evento.
            XmlElement _xDesc = xmlDoc.CreateElement("descEvento", "http://www.portalfiscal.inf.br/nfe");
            _xDesc.InnerText = "Cancelamento";
            XmlElement _nProt = xmlDoc.CreateElement("nProt", "http://www.portalfiscal.inf.br/nfe");
            _nProt.InnerText = Cancelar.NumeroProtocolo;
            XmlElement _xJust = xmlDoc.CreateElement("xJust", "http://www.portalfiscal.inf.br/nfe");
            _xJust.InnerText = Cancelar.Justificativa.Trim();



            // The array keeps this order, and the elements are written out in the same order.
            _Lista.Add(_xDesc);
            _Lista.Add(_nProt);
            _Lista.Add(_xJust);

            #endregion
            infEvento.infEvento.detEvento = new XSD4.TEventoInfEventoDetEvento();
            infEvento.infEvento.detEvento.AnyAttr = _ListaAtrib.ToArray();
            infEvento.infEvento.detEvento.Any = _Lista.ToArray();


            evento.evento = new List<XSD4.TEvento>() { infEvento }.ToArray();

            #endregion
            // Signing follows the same pattern as voiding: serialize, sign the element referenced
            // by "#"+Id, then attach the signature object to the event.
            XmlDocument doc = XmlController.CreateXmlDoc(evento, true, false);
            string Reference = "#" + infEvento.infEvento.Id;
            var cert = new CertificadoController().getCertificado(_config.Certificado, _config.CertificadoTipo, _config.CertificadoSenha, true);
            infEvento.Signature = (XSD4.SignatureType)XmlController.CreateObject(XmlController.AssinarXml(doc, Reference, cert).OuterXml, new XSD4.SignatureType());

            // The event array is set again with the event that now carries its signature before
            // the final serialization.
            evento.evento = new List<XSD4.TEvento>() { infEvento }.ToArray();

            return XmlController.CreateXmlDoc(evento, true, false);
        }
        #endregion
        #endregion
    }
}
