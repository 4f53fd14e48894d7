/*
 * Builds SAT and MFE fiscal requests from request models, sends them through
 * SATComunicacaoController or MFEController, and returns their responses. Each device operation
 * creates a fresh SATComunicacaoController from the SATReq passed to the constructor. Most
 * operations first run ConsultaMensagensSEFAZ, which adds non-timeout SEFAZ messages to the static
 * EventosSEFAZ list. Sales and cancellations turn request models into CFe or CFeCanc objects,
 * serialize them with XMLController.CreateXML, and send the XML to the device. On success, the
 * returned XML is saved under a year/month/day folder and uploaded on a background thread. The
 * card-payment methods are meant to be called in order: request authorization, check the POS
 * status, report the payment, then finalize the payment after the sale. Each of them does work
 * only when TipoSAT is MFE_CE.
 */
using System;
using System.Collections.Generic;
using System.IO;
using SAT.Api.Models;
using SAT.Api.Models.MFE;
using SAT.Api.Models.XSD;
using SAT.Api.Controller.MFE;
using XmlAzureBackup;
using System.Threading;
using System.Globalization;

namespace SAT.Api.Controller
{
    /// <summary>
    /// Holds only the SATReq configuration and keeps no per-call state, so operations can be called
    /// in any order. EventosSEFAZ is the exception: it is static and grows across every instance.
    /// </summary>
    public class SATController
    {
        /// <summary>
        /// CNPJ used for the software-house field when no test branch matches. AssociarAssinatura
        /// also puts it in front of the contributor CNPJ.
        /// </summary>
        private const string CNPJ_SoftwareHouse = "11222333000181";
        private const string CNPJ_SoftwareHouse_Testes_Bematech = "16716114000172";
        private const string CNPJ_SoftwareHouse_Testes = "10615281000140";
        private const string CNPJ_SoftwareHouse_Testes_Epson = "16716114000172";
        private const string CNPJ_SoftwareHouse_Testes_Gertec = "10615281000140";

        /// <summary>
        /// Written to versaoDadosEnt on every sale built by GerarXMLEnvio. Cancellations do not use
        /// it.
        /// </summary>
        private const string SAT_VersaoLayout = "0.08";

        /// <summary>
        /// Set once by the constructor and read by every operation. Fabricante, TipoSAT, the save
        /// folders and MFe_ChaveAcessoValidador all come from here.
        /// </summary>
        private SATReq _Configuracoes;

        public SATController(SATReq Configuracoes)
        {
            _Configuracoes = Configuracoes;
        }

        /// <summary>
        /// Sends the software-house CNPJ joined to the contributor CNPJ, along with the signature,
        /// to the device association call.
        /// </summary>
        public SATResposta AssociarAssinatura(string CNPJContribuinte, string AssinaturaDigital)
        {
            // Plain concatenation with no separator or validation. The 14-character constant
            // followed by a 14-digit contributor CNPJ gives a 28-character value.
            string CNPJValue = CNPJ_SoftwareHouse + CNPJContribuinte;
            SATComunicacaoController SATComunicacaoController = new SATComunicacaoController(_Configuracoes);
            // Runs a status query before the real command so that any pending SEFAZ message is
            // recorded in EventosSEFAZ. Its boolean result is not checked, so the association is
            // attempted even if the query reports failure.
            ConsultaMensagensSEFAZ();
            return SATComunicacaoController.SAT_AssociarAssinatura(CNPJValue, AssinaturaDigital);
        }

        /// <summary>
        /// Starts the backup timer for the given CNPJ with an empty second argument. RealizarVenda
        /// calls this before every sale.
        /// </summary>
        public void IniciarServicoBackupXml(string CNPJContribuinte)
        {
            XmlAzureBackupTimer.AtivarTimer(CNPJContribuinte, "");
        }

        /// <summary>
        /// Enviar CNPJ somente numeros
        /// </summary>
        public SATResposta AtivarSAT(string CNPJContribuinte, Enum_UFs UF)
        {
            // Uses the same pattern as most commands: a new communication controller, a SEFAZ
            // message check, then the device call with its result returned unchanged.
            SATComunicacaoController SATComunicacaoController = new SATComunicacaoController(_Configuracoes);
            ConsultaMensagensSEFAZ();
            // The first argument is the fixed value 1. The CNPJ is passed as received, and the doc
            // comment above expects digits only.
            return SATComunicacaoController.SAT_AtivarSAT(1, CNPJContribuinte, UF);
        }

        public SATResposta AtualizarSoftwareSAT()
        {
            SATComunicacaoController SATComunicacaoController = new SATComunicacaoController(_Configuracoes);
            ConsultaMensagensSEFAZ();
            return SATComunicacaoController.SAT_AtualizarSoftwareSAT();
        }

        public SATResposta BloquearSAT()
        {
            SATComunicacaoController SATComunicacaoController = new SATComunicacaoController(_Configuracoes);
            ConsultaMensagensSEFAZ();
            return SATComunicacaoController.SAT_BloquearSAT();
        }

        /// <summary>
        /// Builds a CFeCanc for the given sale key, sends it to the device as a cancellation, and
        /// on success saves and uploads the returned XML. The response is returned whether or not
        /// the saving steps succeed.
        /// </summary>
        public SATResposta RealizarCancelamento(SATReqCancVenda Cancelamento)
        {
            SATComunicacaoController SATComunicacaoController = new SATComunicacaoController(_Configuracoes);
            ConsultaMensagensSEFAZ();

            CFeCancInfCFe infCFeCanc = new CFeCancInfCFe();
            // Makes sure the key carries exactly one "CFe" prefix: "CFe123" and "123" both become
            // "CFe123". The same Replace also removes "CFe" anywhere else inside the key.
            infCFeCanc.chCanc = "CFe" + Cancelamento.Chave_CFe.Replace("CFe", "");
            infCFeCanc.ide = new CFeCancInfCFeIde();

            // Chooses the CNPJ for ide from substrings of the AC signature and the configured
            // manufacturer, checked in order. "CODIGO" with MFE_GERAL or MFE_GERAL_DIRETO gives
            // CNPJ_SoftwareHouse_Testes. "SGR-SAT" gives the manufacturer-specific constant, or
            // CNPJ_SoftwareHouse for NENHUM. Anything else gives CNPJ_SoftwareHouse. A null
            // AssinaturaAC throws here.
            if (Cancelamento.AssinaturaAC.Contains("CODIGO") && _Configuracoes.Fabricante == Enum_SAT_Fabricantes.MFE_GERAL)
            {
                infCFeCanc.ide.CNPJ = CNPJ_SoftwareHouse_Testes;
            }
            else if (Cancelamento.AssinaturaAC.Contains("CODIGO") && _Configuracoes.Fabricante == Enum_SAT_Fabricantes.MFE_GERAL_DIRETO)
            {
                infCFeCanc.ide.CNPJ = CNPJ_SoftwareHouse_Testes;
            }
            else if (Cancelamento.AssinaturaAC.Contains("SGR-SAT") && _Configuracoes.Fabricante == Enum_SAT_Fabricantes.EPSON)
            {
                infCFeCanc.ide.CNPJ = CNPJ_SoftwareHouse_Testes_Epson;
            }
            else if (Cancelamento.AssinaturaAC.Contains("SGR-SAT") && _Configuracoes.Fabricante == Enum_SAT_Fabricantes.NENHUM)
            {
                infCFeCanc.ide.CNPJ = CNPJ_SoftwareHouse;
            }
            else if (Cancelamento.AssinaturaAC.Contains("SGR-SAT"))
            {
                // Reached by any "SGR-SAT" signature whose manufacturer is neither EPSON nor
                // NENHUM.
                infCFeCanc.ide.CNPJ = CNPJ_SoftwareHouse_Testes_Bematech;
            }
            else
            {
                infCFeCanc.ide.CNPJ = CNPJ_SoftwareHouse;
            }

            infCFeCanc.ide.signAC = Cancelamento.AssinaturaAC;
            // The register number is left-padded to three digits, so 1 becomes "001" and 12
            // becomes "012". Numbers with more than three digits are not cut.
            infCFeCanc.ide.numeroCaixa = Cancelamento.NumeroDoCaixa.ToString().PadLeft(3, '0');

            // emit, dest and total are created empty, so only the key, CNPJ, signature and
            // register number carry data in the cancellation XML.
            infCFeCanc.emit = new CFeCancInfCFeEmit();
            infCFeCanc.dest = new CFeCancInfCFeDest();
            infCFeCanc.total = new CFeCancInfCFeTotal();

            CFeCanc infCFeCancelamento = new CFeCanc();
            infCFeCancelamento.infCFe = infCFeCanc;
         

            // XMLController.CreateXML serializes the CFeCanc wrapper. The resulting XML goes to
            // the device together with the "CFe"-prefixed key.
            String XmlAssinado = XMLController.CreateXML(infCFeCancelamento);
            SATResposta Retorno = SATComunicacaoController.SAT_CancelarUltimaVenda(infCFeCanc.chCanc, XmlAssinado);
            // Everything after the device call sits inside a catch-all block, so a missing
            // DataHoraEmissao, a disk error or an upload error is swallowed and Retorno is still
            // returned.
            try
            {
                if (Retorno.Sucesso)
                {
                    // The file name is "ADC" plus the key without "CFe", plus ".xml". The folder
                    // path is built only when LocalSalvamentoXMLCancelado is set; otherwise
                    // nothing is written or uploaded.
                    string NomeXml = "ADC" + Cancelamento.Chave_CFe.Replace("CFe", "") + ".xml";
                    if (!string.IsNullOrEmpty(_Configuracoes.LocalSalvamentoXMLCancelado))
                    {
                        // Builds the path as base folder, then yyyy, MM and dd folders from the
                        // cancellation's DataHoraEmissao, then the file name. Reading .Value
                        // throws if the date is null, and the catch below absorbs that.
                        string localSalvar = Path.Combine(_Configuracoes.LocalSalvamentoXMLCancelado, Retorno.Cancelamento.DataHoraEmissao.Value.ToString("yyyy") + Path.DirectorySeparatorChar + Retorno.Cancelamento.DataHoraEmissao.Value.ToString("MM") + Path.DirectorySeparatorChar + Retorno.Cancelamento.DataHoraEmissao.Value.ToString("dd"), NomeXml);
                        SATUtils.GravarEmDisco(Retorno.Cancelamento.RespostaXML, localSalvar);
                        Console.WriteLine("Enviando para Nuvem a partir de: " + localSalvar + " - CNPJ: " + Cancelamento.Cnpj);
                        // The file is written first because the upload reads it back from
                        // localSalvar. The upload runs on its own thread, so this method returns
                        // without waiting for it.
                        EnviarArquivoNuvem(localSalvar, Cancelamento.Cnpj);
                    }
                }
            }
            catch (Exception) { }

            return Retorno;
        }

        /// <summary>
        /// Maps SATReqConfigRede onto the config XML object and sends it to the device. Optional
        /// fields are copied only when they are non-null, so a field left null is simply missing
        /// from the serialized config.
        /// </summary>
        public SATResposta ConfigurarInterfaceDeRede(SATReqConfigRede ConfigRede)
        {
            SATComunicacaoController SATComunicacaoController = new SATComunicacaoController(_Configuracoes);
            ConsultaMensagensSEFAZ();
            config ConfigOBJ = new config();
            // The interface type is the enum name as text. Only the exact name "WIFI" turns on the
            // wireless fields below.
            ConfigOBJ.tipoInter = ConfigRede.TipoInterface.ToString();
            // The proxy mode is stored as its integer value. A value of 0 skips every proxy detail
            // further down.
            ConfigOBJ.proxy = (int)ConfigRede.ProxyUtilizado;

            // Wireless settings need both a WIFI interface and a ConfigSemFio object. If either is
            // missing, SSID, security and password stay unset.
            if((ConfigOBJ.tipoInter == "WIFI") && (ConfigRede.ConfigSemFio != null))
            {
               ConfigOBJ.SSID = ConfigRede.ConfigSemFio.NomeRede;
               ConfigOBJ.seg = ConfigRede.ConfigSemFio.TipoSeguranca.ToString();
               ConfigOBJ.codigo = ConfigRede.ConfigSemFio.SenhaDeAcesso;
            }

            // TipoLan is written as the text of its value, and only when it is not null.
            if (ConfigRede.TipoLan != null)
            {
               ConfigOBJ.tipoLan = ConfigRede.TipoLan.ToString();
            }

            if (ConfigRede.RedeIP != null)
            {
               ConfigOBJ.lanIP = ConfigRede.RedeIP;
            }

            if (ConfigRede.RedeMascara != null)
            {
               ConfigOBJ.lanMask = ConfigRede.RedeMascara;
            }

            if (ConfigRede.RedeGateway != null)
            {
               ConfigOBJ.lanGW = ConfigRede.RedeGateway;
            }

            if (ConfigRede.RedeDNS1 != null)
            {
               ConfigOBJ.lanDNS1 = ConfigRede.RedeDNS1;
            }

            if (ConfigRede.RedeDNS2 != null)
            {
               ConfigOBJ.lanDNS2 = ConfigRede.RedeDNS2;
            }

            if (ConfigRede.usuario != null)
            {
               ConfigOBJ.usuario = ConfigRede.usuario;
            }

            if (ConfigRede.senha != null)
            {
               ConfigOBJ.senha = ConfigRede.senha;
            }

            // Proxy address, port, user and password are copied only when the proxy mode is
            // non-zero and ProxyConfig exists. Each of the four is then still checked for null on
            // its own.
            if (ConfigOBJ.proxy != 0 && ConfigRede.ProxyConfig != null)
            {
                if (ConfigRede.ProxyConfig.ProxyIP != null)
                {
                    ConfigOBJ.proxy_ip = ConfigRede.ProxyConfig.ProxyIP;
                }
                if (ConfigRede.ProxyConfig.ProxyPorta != null)
                {
                    ConfigOBJ.proxy_porta = ConfigRede.ProxyConfig.ProxyPorta;
                }
                if (ConfigRede.ProxyConfig.ProxyUsuario != null)
                {
                    ConfigOBJ.proxy_user = ConfigRede.ProxyConfig.ProxyUsuario;
                }
                if (ConfigRede.ProxyConfig.ProxySenha != null)
                {
                    ConfigOBJ.proxy_senha = ConfigRede.ProxyConfig.ProxySenha;
                }
            }

            // The serialized config is sent as-is. This path does not check or record anything
            // beyond the SEFAZ message query done at the start.
            String XmlAssinado = XMLController.CreateXML(ConfigOBJ);
            return SATComunicacaoController.SAT_ConfigurarInterfaceDeRede(XmlAssinado);
        }
        /// <summary>
        /// Returns only the Sucesso flag of a status query. It does not call
        /// ConsultaMensagensSEFAZ, so no SEFAZ event is recorded here.
        /// </summary>
        public Boolean ConsultarConexaoComSAT()
        {
            SATComunicacaoController SATComunicacaoController = new SATComunicacaoController(_Configuracoes);
            return SATComunicacaoController.SAT_ConsultarSAT().Sucesso;
        }
        /// <summary>
        /// Records SEFAZ messages first, then returns the operational-status response unchanged.
        /// </summary>
        public SATResposta ConsultarStatusOperacional()
        {
           
                SATComunicacaoController SATComunicacaoController = new SATComunicacaoController(_Configuracoes);
                ConsultaMensagensSEFAZ();
                return SATComunicacaoController.SAT_ConsultarStatusOperacional();
        }
        public SATResposta DesbloquearSAT()
        {
            SATComunicacaoController SATComunicacaoController = new SATComunicacaoController(_Configuracoes);
            ConsultaMensagensSEFAZ();
            return SATComunicacaoController.SAT_DesbloquearSAT();
        }

        /// <summary>
        /// Looks up the given session number directly, without the SEFAZ message query the other
        /// commands run.
        /// </summary>
        public SATResposta ConsultarNumeroSessao(int NumeroSessao)
        {
            SATComunicacaoController SATComunicacaoController = new SATComunicacaoController(_Configuracoes);
            return SATComunicacaoController.SAT_ConsultarNumeroSessao(NumeroSessao);
        }

        /// <summary>
        /// Static, so every SATController in the process adds to the same list.
        /// ConsultaMensagensSEFAZ is the only writer shown, and nothing here ever removes entries.
        /// </summary>
        public static List<EventosSAT> EventosSEFAZ = new List<EventosSAT>();
        /// <summary>
        /// Starts the backup timer, sends the XML built by GerarXMLEnvio, and on success saves and
        /// uploads the authorized XML. For MFE_CE it also finalizes any card authorizations passed
        /// in. On failure it saves the request XML under an "Erros" folder.
        /// </summary>
        public SATResposta RealizarVenda(SATReqVenda Venda, List<SATReqPagamentoCartaoAutorizados> ListaAutorizacoes = null)
        {
            // Starts the backup timer for the issuer CNPJ before the sale is sent. This happens
            // even if the sale later fails.
            IniciarServicoBackupXml(Venda.Emitente_CNPJ);
            SATComunicacaoController SATComunicacaoController = new SATComunicacaoController(_Configuracoes);
            // No SEFAZ message query is made before the sale. The XML is built and sent in a
            // single step.
            SATResposta Retorno = SATComunicacaoController.SAT_EnviarDadosVenda(GerarXMLEnvio(Venda));

            // The post-processing is wrapped so that exceptions from saving, uploading or card
            // finalization never replace the device response returned to the caller.
            try
            {
                if (Retorno.Sucesso)
                {
                    // The file name is "AD" plus the access key without "CFe", plus ".xml". It
                    // follows the same pattern as "ADC" in RealizarCancelamento.
                    var NomeXml = "AD" + Retorno.Venda.ChaveCFe.Replace("CFe", "") + ".xml";

                    if (!string.IsNullOrEmpty(_Configuracoes.LocalSalvamentoXMLAutorizado))
                    {
                        string localSalvar = Path.Combine(_Configuracoes.LocalSalvamentoXMLAutorizado,
                        Retorno.Venda.DataHoraEmissao.Value.ToString("yyyy") + Path.DirectorySeparatorChar
                        + Retorno.Venda.DataHoraEmissao.Value.ToString("MM") + Path.DirectorySeparatorChar
                        + Retorno.Venda.DataHoraEmissao.Value.ToString("dd"), NomeXml);

                        SATUtils.GravarEmDisco(Retorno.Venda.RespostaXML, localSalvar);
                        Console.WriteLine("Enviando para Nuvem a partir de: " + localSalvar + " - CNPJ: " + Venda.Emitente_CNPJ);
                        EnviarArquivoNuvem(localSalvar, Venda.Emitente_CNPJ);
                    }

                    // Card finalization runs only on MFE_CE devices and only after the sale has
                    // been authorized, because each finalization needs the new CFe key.
                    if(_Configuracoes.TipoSAT == Enum_SAT_TipoSAT.MFE_CE)
                    {
                        #region Verificando Autorizações de Cartão de Crédito

                        Console.WriteLine("Processo do Cartão de Crédito após autorização com a credenciadora");
                        // With a null list, the card step is skipped and
                        // MFe_DadosFinalizacaoCartao is left as it was.
                        if (ListaAutorizacoes != null)
                        {
                            List<SATReqPagamentoCartaoAutorizadosCompleto> ListaCompleta = new List<SATReqPagamentoCartaoAutorizadosCompleto>();
                            foreach (var item in ListaAutorizacoes)
                            {
                                SATReqPagamentoCartaoAutorizadosCompleto Model = new SATReqPagamentoCartaoAutorizadosCompleto();
                                Model.AdquirenteAprovacaoCartao = item.AdquirenteAprovacaoCartao;
                                Model.BandeiraCartao = item.BandeiraCartao;
                                Model.CodigoAutorizacaoCartao = item.CodigoAutorizacaoCartao;
                                Model.CodigoNSUCartao = item.CodigoNSUCartao;
                                Model.NSUSefaz = item.NSUSefaz;
                                // Every authorization gets the same sale key with "CFe" removed.
                                // FinalizarPagamentoCartao later cuts the document number out of
                                // this key.
                                Model.ChaveAcessoCFe = Retorno.Venda.ChaveCFe.Replace("CFe", "");
                                ListaCompleta.Add(Model);
                            }
                            // The finalization results are attached to the sale response, so the
                            // caller gets the per-card outcome together with the fiscal result.
                            Retorno.Venda.MFe_DadosFinalizacaoCartao = FinalizarPagamentoCartao(Venda.Emitente_CNPJ, ListaCompleta);
                        #endregion
                        }
                    }
                }
                else
                {
                    // The error file name comes from the local clock in yyyy-MM-dd_HH-mm-ss form
                    // with "-Erro.xml" added. Two failures within the same second produce the same
                    // name.
                    string NomeXmlErro = DateTime.Now.ToString("yyyy-MM-dd_HH-mm-ss") + "-Erro.xml";
                    if (!string.IsNullOrEmpty(_Configuracoes.LocalSalvamentoXMLAutorizado))
                    {
                        // Failed requests go to an "Erros" subfolder of the authorized-XML folder,
                        // and they are not uploaded. If Retorno.Venda is null here, the catch
                        // below swallows the exception.
                        SATUtils.GravarEmDisco(Retorno.Venda.SolicitacaoXML, Path.Combine(_Configuracoes.LocalSalvamentoXMLAutorizado, "Erros", NomeXmlErro));
                    }
                }
            }
            catch { }
            return Retorno;
        }
        /// <summary>
        /// Records SEFAZ messages, then returns the device log extraction response unchanged.
        /// </summary>
        public SATResposta ExtrairLogsSAT()
        {
            SATComunicacaoController SATComunicacaoController = new SATComunicacaoController(_Configuracoes);
            ConsultaMensagensSEFAZ();
            return SATComunicacaoController.SAT_ExtrairLogs();
        }

        /// <summary>
        /// Builds the sale XML with GerarXMLEnvio, the same way RealizarVenda does, but sends it to
        /// the end-to-end test command. Nothing is saved, uploaded or finalized.
        /// </summary>
        public SATResposta TesteFimAFim(SATReqVenda Venda)
        {
            SATComunicacaoController SATComunicacaoController = new SATComunicacaoController(_Configuracoes);
            ConsultaMensagensSEFAZ();
            return SATComunicacaoController.SAT_TesteFimAFim(GerarXMLEnvio(Venda));
        }

        /// <summary>
        /// Builds a fixed sample sale for the given signature and contributor, then runs it through
        /// the model-based overload above.
        /// </summary>
        public SATResposta TesteFimAFim(string AssinaturaDigital, string CNPJContribuinte, string InscricaoEstadualContribuinte)
        {
            return TesteFimAFim(MontarXMLTesteFimAFim(AssinaturaDigital, CNPJContribuinte, InscricaoEstadualContribuinte));
        }
        /// <summary>
        /// Returns a fixed sale with two items and ten payments, using only the given signature,
        /// CNPJ and state registration. Register number 1 becomes "001" in the XML.
        /// </summary>
        private SATReqVenda MontarXMLTesteFimAFim(string AssinaturaDigital, string CNPJContribuinte, string InscricaoEstadualContribuinte)
        {
            SATReqVenda infCFeVenda = new SATReqVenda();
            infCFeVenda.AssinaturaAC = AssinaturaDigital;
            // The sample register number. GerarXMLEnvio pads it to "001".
            infCFeVenda.NumeroDoCaixa = 1;
            infCFeVenda.Emitente_CNPJ = CNPJContribuinte;
            infCFeVenda.Emitente_InscricaoEstadual = InscricaoEstadualContribuinte;
            infCFeVenda.Itens = new List<SATReqVenda_Itens>();
            infCFeVenda.Itens.Add(new SATReqVenda_Itens
            {
                ProdutoServico_Codigo = "10",
                ProdutoServico_QuantidadeComercial = 1,
                ProdutoServico_ValorUnidadeComercial = 31.33M,
                ProdutoServico_Desconto = 1.50M,
                ProdutoServico_UnidadeMedidaComercial = "UND",
                ProdutoServico_ValorDeOlhoNoImposto = 2.90M,
                ProdutoServico_CFOP = 5102,
                Produto_ICMS_CST_CSON = Enum_SAT_CST_CSOSN_ICMS.CST_90,
                ProdutoServico_Descricao = "Descrição de Testes do Item 1",
                Produto_ArredondarOuTruncar = Enum_SAT_ArredondaOuTrunca.ARREDONDA,
                ProdutoServico_PIS_CST = Enum_SAT_CST_PIS_COFINS.CST_04,
                ProdutoServico_COFINS_CST = Enum_SAT_CST_PIS_COFINS.CST_04,
                Produto_EAN = "9788577806607"
            });
            infCFeVenda.Itens.Add(new SATReqVenda_Itens
            {
                ProdutoServico_Codigo = "101",
                ProdutoServico_QuantidadeComercial = 10,
                ProdutoServico_ValorUnidadeComercial = 36.00M,
                ProdutoServico_Acrescimo = 10.20M,
                ProdutoServico_UnidadeMedidaComercial = "UND",
                ProdutoServico_ValorDeOlhoNoImposto = 3.90M,
                ProdutoServico_CFOP = 5403,
                Produto_ICMS_CST_CSON = Enum_SAT_CST_CSOSN_ICMS.CST_60,
                ProdutoServico_Descricao = "Descrição de Testes do Item 2",
                Produto_ArredondarOuTruncar = Enum_SAT_ArredondaOuTrunca.ARREDONDA,
                ProdutoServico_PIS_CST = Enum_SAT_CST_PIS_COFINS.CST_04,
                ProdutoServico_COFINS_CST = Enum_SAT_CST_PIS_COFINS.CST_04
            });
            // The net subtotal adjustment is 5.00 minus 90.90. GerarXMLEnvio turns that into a
            // vDescSubtot of 85.90 and no surcharge.
            infCFeVenda.AcrescimoSubTotal = 5.0M;
            infCFeVenda.DescontoSubTotal = 90.90M;
            infCFeVenda.InformacoesAdicionais = "Informações adicionais informadas pelo Contribuinte.";
            infCFeVenda.Pagamentos.Add(new SATReqVenda_Pagamentos
            {
                MeioDePagamento = Enum_SAT_MeioPagamento.DINHEIRO,
                ValorPagamento = 150.51M
            });
            infCFeVenda.Pagamentos.Add(new SATReqVenda_Pagamentos
            {
                MeioDePagamento = Enum_SAT_MeioPagamento.CHEQUE,
                ValorPagamento = 10.00M
            });
            // CodigoCredenciadoraCartao 2 is written as cAdmC "002" because this payment is a
            // credit card. The codes on the store-credit and voucher payments below are not
            // written, since GerarXMLEnvio only writes cAdmC for credit and debit cards.
            infCFeVenda.Pagamentos.Add(new SATReqVenda_Pagamentos
            {
                MeioDePagamento = Enum_SAT_MeioPagamento.CARTAO_CREDITO,
                CodigoCredenciadoraCartao = 2,
                ValorPagamento = 20.99M
            });
            infCFeVenda.Pagamentos.Add(new SATReqVenda_Pagamentos
            {
                MeioDePagamento = Enum_SAT_MeioPagamento.CARTAO_DEBITO,
                CodigoCredenciadoraCartao = 3,
                ValorPagamento = 25.99M
            });
            infCFeVenda.Pagamentos.Add(new SATReqVenda_Pagamentos
            {
                MeioDePagamento = Enum_SAT_MeioPagamento.CREDITO_LOJA,
                CodigoCredenciadoraCartao = 4,
                ValorPagamento = 32.33M
            });
            infCFeVenda.Pagamentos.Add(new SATReqVenda_Pagamentos
            {
                MeioDePagamento = Enum_SAT_MeioPagamento.VALE_ALIMENTACAO,
                CodigoCredenciadoraCartao = 1,
                ValorPagamento = 36.00M
            });
            infCFeVenda.Pagamentos.Add(new SATReqVenda_Pagamentos
            {
                MeioDePagamento = Enum_SAT_MeioPagamento.VALE_REFEICAO,
                CodigoCredenciadoraCartao = 1,
                ValorPagamento = 10.20M,
            });
            infCFeVenda.Pagamentos.Add(new SATReqVenda_Pagamentos
            {
                MeioDePagamento = Enum_SAT_MeioPagamento.VALE_PRESENTE,
                CodigoCredenciadoraCartao = 1,
                ValorPagamento = 4.20M
            });
            infCFeVenda.Pagamentos.Add(new SATReqVenda_Pagamentos
            {
                MeioDePagamento = Enum_SAT_MeioPagamento.VALE_COMBUSTIVEL,
                CodigoCredenciadoraCartao = 1,
                ValorPagamento = 19.80M
            });
            infCFeVenda.Pagamentos.Add(new SATReqVenda_Pagamentos
            {
                MeioDePagamento = Enum_SAT_MeioPagamento.OUTROS,
                ValorPagamento = 30.90M
            });

            return infCFeVenda;
        }

        /// <summary>
        /// Sends the code type as its integer value, together with the new code and its
        /// confirmation. Any comparison of the two codes is left to the communication layer.
        /// </summary>
        public SATResposta TrocarCodigoAtivacaoSAT(Enum_SAT_TipoCodigoAtivacao CodigoAtivacao, string NovoCodigoAtivacao, string ConfirmacaoNovoCodigoAtivacao)
        {
            SATComunicacaoController SATComunicacaoController = new SATComunicacaoController(_Configuracoes);
            ConsultaMensagensSEFAZ();
            return SATComunicacaoController.SAT_TrocarCodigoDeAtivacao(((Int32)CodigoAtivacao), NovoCodigoAtivacao, ConfirmacaoNovoCodigoAtivacao);
        }

        /// <summary>
        /// Retorna o XML enviado ao SAT.
        /// </summary>
        public String GerarXMLEnvio(SATReqVenda Venda)
        {
            // Builds the CFe sale object field by field from the request model, serializes it,
            // prints it to the console, and returns the XML as text. RealizarVenda and
            // TesteFimAFim both depend on it.
            CFeInfCFe infCFeVenda = new CFeInfCFe();
            infCFeVenda.versaoDadosEnt = SAT_VersaoLayout;
            infCFeVenda.ide = new CFeInfCFeIde();
            // Same CNPJ choice as in RealizarCancelamento. The NENHUM and EPSON tests are in the
            // opposite order here, but the conditions never overlap, so each input gives the same
            // CNPJ in both methods.
            if (Venda.AssinaturaAC.Contains("CODIGO") && _Configuracoes.Fabricante == Enum_SAT_Fabricantes.MFE_GERAL)
            {
                infCFeVenda.ide.CNPJ = CNPJ_SoftwareHouse_Testes;
            }
            else if (Venda.AssinaturaAC.Contains("CODIGO") && _Configuracoes.Fabricante == Enum_SAT_Fabricantes.MFE_GERAL_DIRETO)
            {
                infCFeVenda.ide.CNPJ = CNPJ_SoftwareHouse_Testes;
            }
            else if (Venda.AssinaturaAC.Contains("SGR-SAT") && _Configuracoes.Fabricante == Enum_SAT_Fabricantes.NENHUM)
            {
                infCFeVenda.ide.CNPJ = CNPJ_SoftwareHouse;
            }
            else if (Venda.AssinaturaAC.Contains("SGR-SAT") && _Configuracoes.Fabricante == Enum_SAT_Fabricantes.EPSON)
            {
                infCFeVenda.ide.CNPJ = CNPJ_SoftwareHouse_Testes_Epson;
            }
            else if (Venda.AssinaturaAC.Contains("SGR-SAT"))
            {
                infCFeVenda.ide.CNPJ = CNPJ_SoftwareHouse_Testes_Bematech;
            }
            else
            {
                infCFeVenda.ide.CNPJ = CNPJ_SoftwareHouse;
            }
            infCFeVenda.ide.signAC = Venda.AssinaturaAC;
            // Register number padded to three digits, as in cancellation: 7 becomes "007".
            infCFeVenda.ide.numeroCaixa = Venda.NumeroDoCaixa.ToString().PadLeft(3, '0');
            infCFeVenda.emit = new CFeInfCFeEmit();
            infCFeVenda.emit.CNPJ = Venda.Emitente_CNPJ;
            infCFeVenda.emit.IE = Venda.Emitente_InscricaoEstadual;
            if (!String.IsNullOrEmpty(Venda.Emitente_InscricaoMunicipal)) { infCFeVenda.emit.IM = Venda.Emitente_InscricaoMunicipal; }

            // The boolean is written as "S" when set and "N" otherwise.
            infCFeVenda.emit.indRatISSQN = (Venda.DescontoDoSubTotalAfetaServico) ? "S" : "N";

            infCFeVenda.dest = new CFeInfCFeDest();
            if (!String.IsNullOrEmpty(Venda.Destinatario_CPF_CNPJ))
            {
                // An 11-character document is tagged as CPF. Any other non-empty length, such as
                // 14, is tagged as CNPJ. The name is read only inside this block, and
                // RemoverAcentos is applied to it.
                infCFeVenda.dest.ItemElementName = (Venda.Destinatario_CPF_CNPJ.Length == 11) ? ItemChoiceType1.CPF : ItemChoiceType1.CNPJ;
                infCFeVenda.dest.Item = Venda.Destinatario_CPF_CNPJ;
                infCFeVenda.dest.xNome = Venda.Destinatario_Nome.RemoverAcentos();
            }

            // The delivery block is written only when a delivery object is present. Its text
            // fields go through RemoverAcentos, but the number and state fields are copied as they
            // are.
            if (Venda.Destinatario_LocalEntrega != null)
            {
                infCFeVenda.entrega = new CFeInfCFeEntrega();
                infCFeVenda.entrega.xLgr = Venda.Destinatario_LocalEntrega.Entrega_Logradouro.RemoverAcentos();
                infCFeVenda.entrega.nro = Venda.Destinatario_LocalEntrega.Entrega_Numero;
                infCFeVenda.entrega.xCpl = Venda.Destinatario_LocalEntrega.Entrega_Complemento.RemoverAcentos();
                infCFeVenda.entrega.xBairro = Venda.Destinatario_LocalEntrega.Entrega_Bairro.RemoverAcentos();
                infCFeVenda.entrega.xMun = Venda.Destinatario_LocalEntrega.Entrega_CidadeNome.RemoverAcentos();
                infCFeVenda.entrega.UF = Venda.Destinatario_LocalEntrega.Entrega_UF;
            }

            // One detail object is filled per item. It is replaced with a new instance after each
            // Add, because the list keeps references and reusing one object would make every entry
            // the last item.
            List<CFeInfCFeDet> ListaDetalhe = new List<CFeInfCFeDet>();
            CFeInfCFeDet Detalhes = new CFeInfCFeDet();

            // Adds up each item's ValorDeOlhoNoImposto as given, without multiplying by quantity.
            // For the sample sale, 2.90 plus 3.90 gives vCFeLei12741 6.80.
            decimal TotalDeOlhoNoImposto = 0;
            for (int i = 0; i < Venda.Itens.Count; i++)
            {
                // Items are numbered from 1 in list order, so the third item gets nItem "3".
                Detalhes.nItem = (i + 1).ToString();
                Detalhes.prod = new CFeInfCFeDetProd();
                Detalhes.prod.cProd = Venda.Itens[i].ProdutoServico_Codigo;

                if (!String.IsNullOrEmpty(Venda.Itens[i].Produto_EAN)) { Detalhes.prod.cEAN = Venda.Itens[i].Produto_EAN; }

                Detalhes.prod.xProd = Venda.Itens[i].ProdutoServico_Descricao.RemoverAcentos();
                Detalhes.prod.CFOP = Venda.Itens[i].ProdutoServico_CFOP.ToString();
                Detalhes.prod.uCom = Venda.Itens[i].ProdutoServico_UnidadeMedidaComercial;
                Detalhes.prod.qCom = Venda.Itens[i].ProdutoServico_QuantidadeComercial.FormatarDecimal(4, 0);
                Detalhes.prod.vUnCom = Venda.Itens[i].ProdutoServico_ValorUnidadeComercial.FormatarDecimal(3, 0);
                // The layout takes "A" (round) or "T" (truncate): the first letter of the enum name.
                Detalhes.prod.indRegra = Venda.Itens[i].Produto_ArredondarOuTruncar.ToString().Substring(0, 1);
                Detalhes.prod.vDesc = Venda.Itens[i].ProdutoServico_Desconto.FormatarDecimal(2, 0);
                Detalhes.prod.vOutro = Venda.Itens[i].ProdutoServico_Acrescimo.FormatarDecimal(2, 0);
                Detalhes.prod.NCM = Venda.Itens[i].ProdutoServico_NCM.ToStringNuloSeVazio();
                Detalhes.imposto = new CFeInfCFeDetImposto();
                Detalhes.imposto.vItem12741 = Venda.Itens[i].ProdutoServico_ValorDeOlhoNoImposto.FormatarDecimal(2, 0);
                // The running total is written to total.vCFeLei12741 only when it is greater than
                // zero.
                TotalDeOlhoNoImposto += Venda.Itens[i].ProdutoServico_ValorDeOlhoNoImposto;
                // The ICMS block is chosen by the item's code. 00, 20 and 90 use ICMS00 with a
                // rate. 40, 41 and 60 use ICMS40 with no rate. 102, 300, 400 and 500 use
                // ICMSSN102. 900 uses ICMSSN900. Any other code leaves imposto.Item unset.
                if (Venda.Itens[i].Produto_ICMS_CST_CSON == Enum_SAT_CST_CSOSN_ICMS.CST_00 ||
                    Venda.Itens[i].Produto_ICMS_CST_CSON == Enum_SAT_CST_CSOSN_ICMS.CST_20 ||
                    Venda.Itens[i].Produto_ICMS_CST_CSON == Enum_SAT_CST_CSOSN_ICMS.CST_90)
                {
                    CFeInfCFeDetImpostoICMSICMS00 ICMS00 = new CFeInfCFeDetImpostoICMSICMS00();
                    // The CST is the enum's integer value left-padded to two digits, so a
                    // single-digit value gets a leading zero.
                    ICMS00.CST = ((Int32)Venda.Itens[i].Produto_ICMS_CST_CSON).ToString().PadLeft(2, '0');
                    ICMS00.Orig = ((Int32)Venda.Itens[i].Produto_ICMS_Origem).ToString();
                    ICMS00.pICMS = Venda.Itens[i].Produto_ICMS_Aliquota.FormatarDecimal(2, 0);
                    Detalhes.imposto.Item = new CFeInfCFeDetImpostoICMS()
                    {
                        Item = ICMS00
                    };
                }
                if (Venda.Itens[i].Produto_ICMS_CST_CSON == Enum_SAT_CST_CSOSN_ICMS.CST_40 ||
                        Venda.Itens[i].Produto_ICMS_CST_CSON == Enum_SAT_CST_CSOSN_ICMS.CST_41 ||
                        Venda.Itens[i].Produto_ICMS_CST_CSON == Enum_SAT_CST_CSOSN_ICMS.CST_60)
                {
                    CFeInfCFeDetImpostoICMSICMS40 ICMS40 = new CFeInfCFeDetImpostoICMSICMS40();
                    ICMS40.CST = ((Int32)Venda.Itens[i].Produto_ICMS_CST_CSON).ToString().PadLeft(2, '0');
                    ICMS40.Orig = ((Int32)Venda.Itens[i].Produto_ICMS_Origem).ToString();
                    Detalhes.imposto.Item = new CFeInfCFeDetImpostoICMS()
                    {
                        Item = ICMS40
                    };
                }
                if (Venda.Itens[i].Produto_ICMS_CST_CSON == Enum_SAT_CST_CSOSN_ICMS.CST_102 ||
                        Venda.Itens[i].Produto_ICMS_CST_CSON == Enum_SAT_CST_CSOSN_ICMS.CST_300 ||
                        Venda.Itens[i].Produto_ICMS_CST_CSON == Enum_SAT_CST_CSOSN_ICMS.CST_400 ||
                        Venda.Itens[i].Produto_ICMS_CST_CSON == Enum_SAT_CST_CSOSN_ICMS.CST_500)
                {
                    CFeInfCFeDetImpostoICMSICMSSN102 ICMSSN102 = new CFeInfCFeDetImpostoICMSICMSSN102();
                    // CSOSN is the enum's integer value with no padding.
                    ICMSSN102.CSOSN = ((Int32)Venda.Itens[i].Produto_ICMS_CST_CSON).ToString();
                    ICMSSN102.Orig = ((Int32)Venda.Itens[i].Produto_ICMS_Origem).ToString();
                    Detalhes.imposto.Item = new CFeInfCFeDetImpostoICMS()
                    {
                        Item = ICMSSN102
                    };
                }
                if (Venda.Itens[i].Produto_ICMS_CST_CSON == Enum_SAT_CST_CSOSN_ICMS.CST_900)
                {
                    CFeInfCFeDetImpostoICMSICMSSN900 ICMSSN900 = new CFeInfCFeDetImpostoICMSICMSSN900();
                    ICMSSN900.CSOSN = ((Int32)Venda.Itens[i].Produto_ICMS_CST_CSON).ToString();
                    ICMSSN900.Orig = ((Int32)Venda.Itens[i].Produto_ICMS_Origem).ToString();
                    ICMSSN900.pICMS = Venda.Itens[i].Produto_ICMS_Aliquota.FormatarDecimal(2, 0);
                    Detalhes.imposto.Item = new CFeInfCFeDetImpostoICMS()
                    {
                        Item = ICMSSN900
                    };
                }
                // A service-list code turns the item into an ISSQN item. Because this check comes
                // after the ICMS checks, it replaces any ICMS block already set on imposto.Item.
                if (Venda.Itens[i].Servico_CodigoListaServico != null)
                {
                    CFeInfCFeDetImpostoISSQN ISSQN = new CFeInfCFeDetImpostoISSQN();
                    ISSQN.vDeducISSQN = Venda.Itens[i].Servico_ValorDeducao.FormatarDecimal(2, 0);
                    // The rate is formatted with different arguments from the other money fields.
                    // This is the only FormatarDecimal call here that passes 5 as the second
                    // argument.
                    ISSQN.vAliq = Venda.Itens[i].Servico_Aliquota.FormatarDecimal(2, 5);
                    ISSQN.cMunFG = Venda.Itens[i].Servico_CodigoMunicipioFatoGerador;
                    // A comma is turned into a dot before Convert.ToDecimal, which parses with
                    // the invariant culture. So "14.01" and "14,01" both parse as 14.01.
                    ISSQN.cListServ = Convert.ToDecimal(Venda.Itens[i].Servico_CodigoListaServico.Replace(",", "."), CultureInfo.InvariantCulture).FormatarDecimal(2, 4);
                    ISSQN.cServTribMun = Venda.Itens[i].Servico_CodigoListaServicoMunicipio;
                    // The nature-of-operation integer is written with at least two digits, so 1
                    // becomes "01". indIncFisc is "1" when the incentive flag is set and "2"
                    // otherwise.
                    ISSQN.cNatOp = ((Int32)Venda.Itens[i].Servico_NaturezaOperacao).ToString("00");
                    ISSQN.indIncFisc = (Venda.Itens[i].Servico_IndicadorIncentivoFiscal) ? "1" : "2";
                    Detalhes.imposto.Item = ISSQN;
                }
                // The PIS block is chosen by CST. 01, 02 and 05 use PISAliq with base and rate.
                // 04, 06, 07, 08 and 09 use PISNT. 49 uses PISSN. 99 uses PISOutr. Any other code
                // leaves PIS unset. COFINS below follows the same mapping.
                if (Venda.Itens[i].ProdutoServico_PIS_CST == Enum_SAT_CST_PIS_COFINS.CST_01 ||
                    Venda.Itens[i].ProdutoServico_PIS_CST == Enum_SAT_CST_PIS_COFINS.CST_02 ||
                    Venda.Itens[i].ProdutoServico_PIS_CST == Enum_SAT_CST_PIS_COFINS.CST_05)
                {
                    CFeInfCFeDetImpostoPISPISAliq PIS = new CFeInfCFeDetImpostoPISPISAliq();
                    PIS.CST = ((Int32)Venda.Itens[i].ProdutoServico_PIS_CST).ToString().PadLeft(2, '0');
                    PIS.vBC = Venda.Itens[i].ProdutoServico_PIS_Base.FormatarDecimal(2, 0);
                    // The rate is given as a percentage and divided by 100 before formatting, so
                    // 1.65 becomes 0.0165.
                    PIS.pPIS = (Venda.Itens[i].ProdutoServico_PIS_Aliquota / 100).FormatarDecimal(4, 0);
                    Detalhes.imposto.PIS = new CFeInfCFeDetImpostoPIS();
                    Detalhes.imposto.PIS.Item = PIS;
                }
                if (Venda.Itens[i].ProdutoServico_PIS_CST == Enum_SAT_CST_PIS_COFINS.CST_04 ||
                    Venda.Itens[i].ProdutoServico_PIS_CST == Enum_SAT_CST_PIS_COFINS.CST_06 ||
                    Venda.Itens[i].ProdutoServico_PIS_CST == Enum_SAT_CST_PIS_COFINS.CST_07 ||
                    Venda.Itens[i].ProdutoServico_PIS_CST == Enum_SAT_CST_PIS_COFINS.CST_08 ||
                    Venda.Itens[i].ProdutoServico_PIS_CST == Enum_SAT_CST_PIS_COFINS.CST_09)
                {
                    CFeInfCFeDetImpostoPISPISNT PISNT = new CFeInfCFeDetImpostoPISPISNT();
                    PISNT.CST = ((Int32)Venda.Itens[i].ProdutoServico_PIS_CST).ToString().PadLeft(2, '0');
                    Detalhes.imposto.PIS = new CFeInfCFeDetImpostoPIS();
                    Detalhes.imposto.PIS.Item = PISNT;
                }
                if (Venda.Itens[i].ProdutoServico_PIS_CST == Enum_SAT_CST_PIS_COFINS.CST_49)
                {
                    CFeInfCFeDetImpostoPISPISSN PISSN = new CFeInfCFeDetImpostoPISPISSN();
                    PISSN.CST = ((Int32)Venda.Itens[i].ProdutoServico_PIS_CST).ToString().PadLeft(2, '0');
                    Detalhes.imposto.PIS = new CFeInfCFeDetImpostoPIS();
                    Detalhes.imposto.PIS.Item = PISSN;
                }
                // PISOutr stores parallel arrays: ItemsElementName names each element and Items
                // holds the matching value. Both arrays must stay in the same order, vBC then
                // pPIS.
                if (Venda.Itens[i].ProdutoServico_PIS_CST == Enum_SAT_CST_PIS_COFINS.CST_99)
                {
                    CFeInfCFeDetImpostoPISPISOutr PISOutr = new CFeInfCFeDetImpostoPISPISOutr();
                    PISOutr.CST = ((Int32)Venda.Itens[i].ProdutoServico_PIS_CST).ToString().PadLeft(2, '0');
                    List<ItemsChoiceType> PISItens = new List<ItemsChoiceType>();
                    PISItens.Add(ItemsChoiceType.vBC);
                    PISItens.Add(ItemsChoiceType.pPIS);
                    PISOutr.ItemsElementName = PISItens.ToArray();
                    List<string> PISItensValor = new List<string>();
                    PISItensValor.Add(Venda.Itens[i].ProdutoServico_PIS_Base.FormatarDecimal(2, 0));
                    PISItensValor.Add((Venda.Itens[i].ProdutoServico_PIS_Aliquota / 100).FormatarDecimal(4, 0));
                    PISOutr.Items = PISItensValor.ToArray();
                    Detalhes.imposto.PIS = new CFeInfCFeDetImpostoPIS();
                    Detalhes.imposto.PIS.Item = PISOutr;
                }
                if (Venda.Itens[i].ProdutoServico_COFINS_CST == Enum_SAT_CST_PIS_COFINS.CST_01 ||
                    Venda.Itens[i].ProdutoServico_COFINS_CST == Enum_SAT_CST_PIS_COFINS.CST_02 ||
                    Venda.Itens[i].ProdutoServico_COFINS_CST == Enum_SAT_CST_PIS_COFINS.CST_05)
                {
                    CFeInfCFeDetImpostoCOFINSCOFINSAliq COFINS = new CFeInfCFeDetImpostoCOFINSCOFINSAliq();
                    COFINS.CST = ((Int32)Venda.Itens[i].ProdutoServico_COFINS_CST).ToString().PadLeft(2, '0');
                    COFINS.vBC = Venda.Itens[i].ProdutoServico_COFINS_Base.FormatarDecimal(2, 0);
                    COFINS.pCOFINS = (Venda.Itens[i].ProdutoServico_COFINS_Aliquota / 100).FormatarDecimal(4, 0);
                    Detalhes.imposto.COFINS = new CFeInfCFeDetImpostoCOFINS();
                    Detalhes.imposto.COFINS.Item = COFINS;
                }
                if (Venda.Itens[i].ProdutoServico_COFINS_CST == Enum_SAT_CST_PIS_COFINS.CST_04 ||
                    Venda.Itens[i].ProdutoServico_COFINS_CST == Enum_SAT_CST_PIS_COFINS.CST_06 ||
                    Venda.Itens[i].ProdutoServico_COFINS_CST == Enum_SAT_CST_PIS_COFINS.CST_07 ||
                    Venda.Itens[i].ProdutoServico_COFINS_CST == Enum_SAT_CST_PIS_COFINS.CST_08 ||
                    Venda.Itens[i].ProdutoServico_COFINS_CST == Enum_SAT_CST_PIS_COFINS.CST_09)
                {
                    CFeInfCFeDetImpostoCOFINSCOFINSNT COFINSNT = new CFeInfCFeDetImpostoCOFINSCOFINSNT();
                    COFINSNT.CST = ((Int32)Venda.Itens[i].ProdutoServico_COFINS_CST).ToString().PadLeft(2, '0');
                    Detalhes.imposto.COFINS = new CFeInfCFeDetImpostoCOFINS();
                    Detalhes.imposto.COFINS.Item = COFINSNT;


                }
                // Unlike the PIS branches, the COFINS 49 and 99 branches write the CST without
                // two-digit padding.
                if (Venda.Itens[i].ProdutoServico_COFINS_CST == Enum_SAT_CST_PIS_COFINS.CST_49)
                {
                    CFeInfCFeDetImpostoCOFINSCOFINSSN COFINSSN = new CFeInfCFeDetImpostoCOFINSCOFINSSN();
                    COFINSSN.CST = ((Int32)Venda.Itens[i].ProdutoServico_COFINS_CST).ToString();
                    Detalhes.imposto.COFINS = new CFeInfCFeDetImpostoCOFINS();
                    Detalhes.imposto.COFINS.Item = COFINSSN;
                }
                if (Venda.Itens[i].ProdutoServico_COFINS_CST == Enum_SAT_CST_PIS_COFINS.CST_99)
                {
                    CFeInfCFeDetImpostoCOFINSCOFINSOutr COFINSOutr = new CFeInfCFeDetImpostoCOFINSCOFINSOutr();
                    COFINSOutr.CST = ((Int32)Venda.Itens[i].ProdutoServico_COFINS_CST).ToString();
                    List<ItemsChoiceType2> COFINSItens = new List<ItemsChoiceType2>();
                    COFINSItens.Add(ItemsChoiceType2.vBC);
                    COFINSItens.Add(ItemsChoiceType2.pCOFINS);
                    COFINSOutr.ItemsElementName = COFINSItens.ToArray();
                    List<string> COFINSItensValor = new List<string>();
                    COFINSItensValor.Add(Venda.Itens[i].ProdutoServico_COFINS_Base.FormatarDecimal(2, 0));
                    COFINSItensValor.Add((Venda.Itens[i].ProdutoServico_COFINS_Aliquota / 100).FormatarDecimal(4, 0));
                    COFINSOutr.Items = COFINSItensValor.ToArray();
                    Detalhes.imposto.COFINS = new CFeInfCFeDetImpostoCOFINS();
                    Detalhes.imposto.COFINS.Item = COFINSOutr;
                }
                // Additional product text goes through RemoverAcentos on every item, whether or
                // not it was filled in.
                Detalhes.infAdProd = Venda.Itens[i].Produto_InformacoesAdicionais.RemoverAcentos();
                ListaDetalhe.Add(Detalhes);
                // A new instance is needed for the next item. Without it, the next pass would
                // overwrite the object already added to the list.
                Detalhes = new CFeInfCFeDet();
            }
            infCFeVenda.det = ListaDetalhe.ToArray();

            if (!String.IsNullOrEmpty(Venda.InformacoesAdicionais))
            {
                infCFeVenda.infAdic = new CFeInfCFeInfAdic();
                infCFeVenda.infAdic.infCpl = Venda.InformacoesAdicionais.RemoverAcentos();
            }

            List<CFeInfCFeMP> ListaPagamentos = new List<CFeInfCFeMP>();
            // Each payment's cMP is the payment enum's integer value padded to two digits. Its
            // amount goes through FormatarDecimal(2, 0).
            foreach (var Pagamento in Venda.Pagamentos)
            {
                CFeInfCFeMP PagamentoCFE = new CFeInfCFeMP(); ;
                PagamentoCFE.cMP = ((Int32)Pagamento.MeioDePagamento).ToString().PadLeft(2, '0');
                // The acquirer code is written only for credit and debit cards, and only when it
                // is non-null. It is padded to three digits, so 2 becomes "002".
                if (Pagamento.MeioDePagamento == Enum_SAT_MeioPagamento.CARTAO_CREDITO || Pagamento.MeioDePagamento == Enum_SAT_MeioPagamento.CARTAO_DEBITO)
                {
                    if (Pagamento.CodigoCredenciadoraCartao != null)
                    {
                        PagamentoCFE.cAdmC = Pagamento.CodigoCredenciadoraCartao.ToString().PadLeft(3, '0');
                    }
                }
                PagamentoCFE.vMP = Pagamento.ValorPagamento.FormatarDecimal(2, 0);
                ListaPagamentos.Add(PagamentoCFE);
                PagamentoCFE = new CFeInfCFeMP();
            }
            infCFeVenda.pgto = ListaPagamentos.ToArray();

            infCFeVenda.total = new CFeInfCFeTotal();
            // The subtotal adjustment is a single net value. With surcharge 5.00 and discount
            // 90.90, it becomes vDescSubtot 85.90. With 20.00 and 5.00 it becomes vAcresSubtot
            // 15.00. If the two are equal and non-zero, DescAcrEntr is created with no value in
            // it.
            if (Venda.DescontoSubTotal > 0 || Venda.AcrescimoSubTotal > 0)
            {
                infCFeVenda.total.DescAcrEntr = new CFeInfCFeTotalDescAcrEntr();
                if (Venda.AcrescimoSubTotal - Venda.DescontoSubTotal > 0)
                {
                    infCFeVenda.total.DescAcrEntr.ItemElementName = ItemChoiceType2.vAcresSubtot;
                    infCFeVenda.total.DescAcrEntr.Item = (Venda.AcrescimoSubTotal - Venda.DescontoSubTotal).FormatarDecimal(2, 0);
                }
                else if (Venda.DescontoSubTotal - Venda.AcrescimoSubTotal > 0)
                {
                    infCFeVenda.total.DescAcrEntr.ItemElementName = ItemChoiceType2.vDescSubtot;
                    infCFeVenda.total.DescAcrEntr.Item = (Venda.DescontoSubTotal - Venda.AcrescimoSubTotal).FormatarDecimal(2, 0);
                }
            }
            if (TotalDeOlhoNoImposto > 0)
            {
                infCFeVenda.total.vCFeLei12741 = TotalDeOlhoNoImposto.FormatarDecimal(2, 0);
            }

            CFe infCFeEnvio = new CFe();
            infCFeEnvio.infCFe = infCFeVenda;

            // The serialized XML is printed to the console between marker lines before it is
            // returned.
            String XmlAssinado = XMLController.CreateXML(infCFeEnvio);
            Console.WriteLine("----------- Início Xml De Envio da Venda CFe -------------");
            Console.WriteLine(XmlAssinado);
            Console.WriteLine("----------- Fim Xml De Envio da Venda CFe ----------------");

            // Serializes the same CFe object again and returns that string. The XML is built from
            // the object, so it matches what was printed above.
            return XMLController.CreateXML(infCFeEnvio);
        }

        /// <summary>
        /// Sends a card pre-payment request to the MFE validator and maps the reply. The returned
        /// NSUSefaz is the id that VerificaStatusPOS and RealizarPagamentoCartao take later.
        /// </summary>
        public SATRespPrePagamentoCartao SolicitarAutorizacaoPagamentoCartao(string SerialPOS, string ChaveRequisicao, string CNPJContribuinte, decimal ValorTotalTributavel, decimal ValorPagamento, String OrigemPagamento = "CAIXA")
        {
            // An empty access key and a key whose length is not 36 get the same invalid response,
            // and the MFE is not called.
            if (String.IsNullOrEmpty(_Configuracoes.MFe_ChaveAcessoValidador)) { return new SATRespPrePagamentoCartao() { Valido = false, Mensagem = "Chave Acesso Validador deve possuir 36 caracteres" }; }
            if (_Configuracoes.MFe_ChaveAcessoValidador.Length != 36) { return new SATRespPrePagamentoCartao() { Valido = false, Mensagem = "Chave Acesso Validador deve possuir 36 caracteres" }; }
            if (_Configuracoes.TipoSAT == Enum_SAT_TipoSAT.MFE_CE)
            {
                var MFE = new MFEController(_Configuracoes);
                MFEEnviarPagamento Enviar = new MFEEnviarPagamento();
                Enviar.ChaveAcessoValidador = _Configuracoes.MFe_ChaveAcessoValidador;
                Enviar.SerialPOS = SerialPOS;
                // When no request key is given, a fixed key string is used instead.
                Enviar.ChaveRequisicao = string.IsNullOrEmpty(ChaveRequisicao) ? "26359854-5698-1365-9856-965478231456" : ChaveRequisicao;
                Enviar.Estabelecimento = 1; //Numérico maior que zero (campo obsoleto - foi inserido por questões de compatiilidade)
                Enviar.CNPJContribuinte = CNPJContribuinte;
                Enviar.ICMSBase = ValorTotalTributavel;
                Enviar.ValorTotalVenda = ValorPagamento;
                Enviar.HabilitarMultiplosPagamentos = true;  //Valor padrão "true"
                Enviar.HabilitarControleAntiFraude = true; //Valor padrão "true"
                Enviar.OrigemPagamento = OrigemPagamento;

                var Resposta = MFE.EnviarPagamento(Enviar);

                SATRespPrePagamentoCartao Retorno = new SATRespPrePagamentoCartao();
                Retorno.Valido = true;
                Retorno.NSUSefaz = Resposta.IdPagamento;
                Retorno.Mensagem = Resposta.Mensagem;
                Retorno.ValorTotalTributavel = ValorTotalTributavel;
                Retorno.ValorPagamento = ValorPagamento;
                // TransacaoOnline is true only when the status text is exactly
                // "EnviadoAoValidador". Valido starts as true and is cleared only when the status
                // is null or empty.
                if (Resposta.StatusPagamento == "EnviadoAoValidador")
                {
                    Retorno.TransacaoOnline = true;
                }
                else
                {
                    Retorno.TransacaoOnline = false;
                }
                if (String.IsNullOrEmpty(Resposta.StatusPagamento))
                {
                    Retorno.Valido = false;
                }

                return Retorno;
            }
            else
            {
                // On non-MFE_CE devices, a default-constructed response is returned without any
                // validator call.
                return new SATRespPrePagamentoCartao();
            }
        }
        /// <summary>
        /// Asks the validator for the POS result of the queued payment NSUSefaz and copies the card
        /// details into the response. The response counts as valid only when the reported payment
        /// value is greater than zero.
        /// </summary>
        public SATRespPagamentoCartaoPOS VerificaStatusPOS(string CNPJContribuinte, string NSUSefaz)
        {
            if (_Configuracoes.TipoSAT == Enum_SAT_TipoSAT.MFE_CE)
            {
                var MFE = new MFEController(_Configuracoes);

                MFEVerificarStatusValidador Enviar = new MFEVerificarStatusValidador();
                Enviar.ChaveAcessoValidador = _Configuracoes.MFe_ChaveAcessoValidador;
                Enviar.idFila = NSUSefaz;
                Enviar.CNPJContribuinte = CNPJContribuinte;

                var Resposta = MFE.VerificarStatusValidador(Enviar);
                SATRespPagamentoCartaoPOS Retorno = new SATRespPagamentoCartaoPOS();
                Retorno.Valido = true;

                Retorno.CodigoAutorizacaoAdquirente = Resposta.CodigoAutorizacao;
                Retorno.SeisPrimeirosDigitosCartao = Resposta.Bin;
                Retorno.DonoCartao = Resposta.DonoCartao;
                Retorno.DataExpiracaoCartao = Resposta.DataExpiracao;
                Retorno.InstituicaoFinanceira = Resposta.InstituicaoFinanceira;
                Retorno.Parcelas = Resposta.Parcelas;
                Retorno.UltimosQuatroDigitosCartao = Resposta.UltimosQuatroDigitos;
                Retorno.CodigoNSUAdquirente = Resposta.CodigoPagamento;
                Retorno.ValorPagamento = Resposta.ValorPagamento;
                Retorno.NSUSefaz = Resposta.IdFila;
                Retorno.BandeiraCartao = Resposta.Tipo;

                // This check overwrites the true set above. A reply with ValorPagamento 0, or a
                // negative value, comes back with Valido false even though its other fields are
                // filled.
                if (Resposta.ValorPagamento > 0)
                {
                    Retorno.Valido = true;
                }
                else
                {
                    Retorno.Valido = false;
                }

                return Retorno;
            }
            else
            {
                // Non-MFE_CE devices get a default-constructed response.
                return new SATRespPagamentoCartaoPOS();
            }
        }
        /// <summary>
        /// Reports a card payment made outside the validator flow back to it, keyed by the queue
        /// id. The result is converted to int and returned. Non-MFE_CE devices get -1 without any
        /// call.
        /// </summary>
        public int RealizarPagamentoCartao(int NSUSefaz, SATReqPagamentoCartao PagamentoCartao)
        {
            if (_Configuracoes.TipoSAT == Enum_SAT_TipoSAT.MFE_CE)
            {
                var MFE = new MFEController(_Configuracoes);

                MFEEnviarStatusPagamento Enviar = new MFEEnviarStatusPagamento();
                Enviar.ChaveAcessoValidador = _Configuracoes.MFe_ChaveAcessoValidador;

                Enviar.CodigoAutorizacao = PagamentoCartao.CodigoAutorizacaoCartao;
                Enviar.Bin = PagamentoCartao.Primeiros6DigitosCartao;
                Enviar.DonoCartao = PagamentoCartao.TitularCartao;
                Enviar.DataExpiracao = PagamentoCartao.DataExpiracaoCartao;
                Enviar.InstituicaoFinanceira = PagamentoCartao.InstituicaoFinanceira;
                Enviar.Parcelas = PagamentoCartao.QuantidadeParcelasCartao;
                Enviar.CodigoPagamento = PagamentoCartao.CodigoNSUCartao;
                Enviar.ValorPagamento = PagamentoCartao.ValorPagamento;
                // The integer NSUSefaz becomes the text idFila the validator request expects.
                // FinalizarPagamentoCartao passes the string form directly instead.
                Enviar.idFila = NSUSefaz.ToString();
                Enviar.TipoBandeira = PagamentoCartao.TipoBandeiraCartao;
                Enviar.UltimosQuatroDigitos = PagamentoCartao.Ultimos4DigitosCartao;

                var Resposta = MFE.EnviarStatusPagamento(Enviar);
                // Convert.ToInt32 throws if Retorno is text that is not numeric, and this method
                // does not catch it.
                return Convert.ToInt32(Resposta.Retorno);
            }
            else
            {
                return -1;
            }
        }
        /// <summary>
        /// Sends one fiscal-response call per authorization and returns one result per input, in
        /// the same order. An empty list gives an empty result, and no TipoSAT check is made here.
        /// </summary>
        public List<SATRespFinalizacaoCartao> FinalizarPagamentoCartao(string CNPJContribuinte, List<SATReqPagamentoCartaoAutorizadosCompleto> ListaAutorizacoes)
        {
            List<SATRespFinalizacaoCartao> RetornoFInal = new List<SATRespFinalizacaoCartao>();

            foreach (var item in ListaAutorizacoes)
            {
                // A new MFEController is created for every authorization, not once for the whole
                // list.
                var MFE = new MFEController(_Configuracoes);

                MFERespostaFiscal Enviar = new MFERespostaFiscal();
                Enviar.ChaveAcessoValidador = _Configuracoes.MFe_ChaveAcessoValidador;

                Enviar.idFila = item.NSUSefaz;
                Enviar.ChaveAcesso = item.ChaveAcessoCFe;
                Enviar.Nsu = item.CodigoNSUCartao;
                Enviar.NumeroAprovacao = item.CodigoAutorizacaoCartao;
                Enviar.Bandeira = item.BandeiraCartao;
                Enviar.Adquirente = item.AdquirenteAprovacaoCartao;
                Enviar.CNPJContribuinte = CNPJContribuinte;
                // The fiscal-print field is always sent as an empty string.
                Enviar.ImpressaoFiscal = "";

                // The document number is cut from the access key at a fixed position. NFCe keys
                // take 9 characters starting at index 25. Other keys take 6 characters starting at
                // index 31. A key shorter than 37 characters throws ArgumentOutOfRangeException.
                if (item.NFCe)
                {
                    Enviar.NumeroDocumento = item.ChaveAcessoCFe.Substring(25, 9);
                }
                else
                {
                    Enviar.NumeroDocumento = item.ChaveAcessoCFe.Substring(31, 6);
                }


                var Resposta = MFE.RespostaFiscal(Enviar);
                SATRespFinalizacaoCartao RetornoFinalizacao = new SATRespFinalizacaoCartao();
                RetornoFinalizacao.Valido = true;
                RetornoFinalizacao.NSUSefaz = item.NSUSefaz;
                RetornoFinalizacao.CodigoNSUCartao = item.CodigoNSUCartao;
                RetornoFinalizacao.IDFechamento = Resposta.Retorno;
                // Valido is cleared when the validator gives back an empty closing id. The result
                // is still added to the list.
                if (String.IsNullOrEmpty(Resposta.Retorno))
                {
                    RetornoFinalizacao.Valido = false;
                }

                RetornoFInal.Add(RetornoFinalizacao);
            }

            return RetornoFInal;
        }


        /// <summary>
        /// Executa consulta ao SAT e registra a mensagem da SEFAZ caso não seja timeout
        /// </summary>
        private bool ConsultaMensagensSEFAZ()
        {
            // Queries the device, adds its SEFAZ message to EventosSEFAZ unless the message is
            // empty or contains "TIMEOUT", and returns the query's success flag.
            var SATComunicacaoController = new SATComunicacaoController(_Configuracoes);
            SATSefaz Retorno = SATComunicacaoController.SAT_ConsultarSAT();
            // Only messages that are not empty and do not contain "TIMEOUT" are stored, together
            // with the event time the device reported. The same message seen on a later call is
            // added again.
            if(!string.IsNullOrEmpty(Retorno.MensagemSEFAZ) && !Retorno.MensagemSEFAZ.Contains("TIMEOUT"))
                EventosSEFAZ.Add(new EventosSAT { DataHoraEvento = Retorno.DataHoraEvento, MensagemEvento = Retorno.MensagemSEFAZ });
          
            return Retorno.Sucesso;
        }
        /// <summary>
        /// Uploads a saved XML file on a new thread after a 100 ms pause, and returns right away.
        /// </summary>
        private void EnviarArquivoNuvem(string LocalArquivo, string CNPJ)
        {
            // Blocks the calling thread for 100 ms before the upload thread is started.
            Thread.Sleep(100);
            XmlAzureBackup.XmlAzureBackup bkp = new XmlAzureBackup.XmlAzureBackup();
            // The thread is started and never joined, so the caller does not wait for the upload
            // or see its errors. Exceptions on that thread are not covered by the callers' try
            // blocks. The third argument is always false.
            Thread Hilo = new Thread(() => { bkp.EnviarArquivo(LocalArquivo, CNPJ, false); return; });
            Hilo.Start();
        }
    }
}
