/*
 * Handles the NFC-e side of an order (Pedido): querying the tax authority by access key,
 * cancelling plainly or by substitution, voiding a number range and recovering the XML that was
 * sent. The constructor stores the company on Core, and the later calls to Core.GetEmissor() and
 * Core.GerarDocumentoFiscal rely on that, so a Wrapper must be built before any other call. A
 * query runs through ConsultarNFCeRecuperarXml, which copies the authority's answer into the
 * order. For an authorized note that is pending duplicity it calls RotinaCancelamentoSubstituicao,
 * which picks CancelarNFCe or CancelarESubstituir by the note's age. Private helpers load orders,
 * items and payments from the remote database, and payment forms and cards from the local one.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using System.Xml;
using Mireria.DataManager.Util;
using Mireria.ApiFiscalNFeManager.Util;
using ApiFiscalNFeManager.Emissao;
using Mireria.ApiFiscalNFeManager.Emissao.Modelos;
using Mireria.DataManager.Modelo;
using Mireria.DataManager.Controle;
using NFeManager.Integracao.Models;
using Mireria.Configuracao;
using Mireria.Configuracao.Enuns;
using NFeManager.API.Models;
using NFeManager.API.Models.XSD4;
using NFeManager.API.Controllers;
using NFeManager.API.Models.Debug;
using Newtonsoft.Json;
using System.Globalization;
using NFeManager.Impressao.Util;

namespace ApiFiscalNFeManager
{
    public class Wrapper
    {
        /// <summary>
        /// Written by InutilizarFaixa from the response's return date and time, before its errors
        /// are checked, so after a failed call it still holds that call's value.
        /// </summary>
        public string DataEventoInutilizacao;

        /// <summary>
        /// Construtor que instancia as interfaces e seta dependencias para uso dos documentos fiscais
        /// </summary>
        public Wrapper(Empresa empresa)
        {
            // Set on Core and not on this instance, so building a Wrapper for another company
            // changes the company that every later Core call uses.
            Core.Empresa = empresa;
        }

        /// <summary>
        /// Metodo responsavel por prepara os dados para usar as APIs (NFC-e)
        /// </summary>
        /// <returns>Controller configurado para uso da NFC-e</returns>
        public NFeController GetControllerApiNFCe()
        {
            // A new controller is built on each call from the current NFC-e settings, so changes
            // to the settings apply to the next call.
            NFeController controller = null;

            // Configuracoes necessarias
            NFeConfigModel configModel = new NFeConfigModel();
            configModel.UF = MireriaConfig.NFCe_UF;
            configModel.CertificadoTipo = CertificadoController.CERTIFICADO_TYPE.X509Certificate2;
            configModel.Certificado = MireriaConfig.NFCe_X509Certificado;
            configModel.tpAmb = MireriaConfig.NFCe_TipoAmbiente.ToString();
            configModel.PathFolderTemp = System.IO.Path.Combine(MireriaConfig.NFCe_PastaCNPJ, "Temp");
            // The configured number is cast straight to the enum, so it must match the enum's
            // numbering.
            configModel.WSSecurityProtocolType = (WebServiceController.WSSecurityProtocolType)MireriaConfig.NFCe_VersaoSSLTLS;
            controller = new NFeController(configModel);

            return controller;
        }

        /// <summary>
        /// Reloads the order by ID from the remote database and replaces the caller's reference;
        /// GetPedidoByID returns null when nothing matches or the lookup throws.
        /// </summary>
        public string ConsultarNFCeCE(ref Pedido pedido, bool cancelarPendenteDuplicidade = true)
        {
            pedido = GetPedidoByID(pedido.ID);

            #region Consulta Webservice Sefaz

            RetEventos retornoConsultaChave = Core.GetEmissor().ConsultarChaveAcesso(pedido.NFCe_Chave);
            string mensagemRetorno = retornoConsultaChave.MensagemSucesso;

            if (retornoConsultaChave.ListaErros != null)
            {
                if (retornoConsultaChave.ListaErros.Count() > 0)
                {
                    // Each error is appended to the success message with no separator, and the
                    // order is returned unchanged.
                    retornoConsultaChave.ListaErros.ForEach(e => mensagemRetorno += e);

                    return mensagemRetorno;
                }
            }

            pedido.NFCe_Chave = retornoConsultaChave.ChaveAcesso;
            pedido.NFCe_Protocolo = retornoConsultaChave.ProtocoloRetorno;
            pedido.NFCe_XML = retornoConsultaChave.XMLRetornoSucesso.InnerXml.ToString();
            pedido.NFCeData = retornoConsultaChave.DataHoraEmissao;
            // The null-conditional leaves NFCe_Data null when the return has no date; otherwise it
            // is stored with its UTC offset.
            pedido.NFCe_Data = retornoConsultaChave.DataHoraRetornoSucesso?.ToString("yyyy-MM-ddTHH:mm:sszzz");
            pedido.NFCe_cStat = retornoConsultaChave.CodigoSucesso;

            // Regenerates the fiscal document from the order as just updated and pairs it with the
            // query return to build the distribution XML.
            RetEventos resposta = Core.GetEmissor().MontarXMLDistribuicao(Core.GerarDocumentoFiscal(ref pedido), retornoConsultaChave);

            #endregion

            return mensagemRetorno;
        }
        
        /// <summary>
        /// Consulta a nota fiscal emitida através da chave, retornando o protocolo de autorizacao e o digVal, caso a nota seja autorizada.
        /// <para>Caso a consulta seja bem sucedida e retorne que a nota foi cancelada, o pedido tera a propriedade 'cancelado' setada como true.</para>
        /// <para>Caso o retorno seja uma autorizacao e a 'cancelar pedido' estiver setada como true, a nota nao autorizada sera cancelada</para>
        /// </summary>
        /// <param name="pedido">Pedido referente a nota</param>
        /// <param name="cancelarPendenteDuplicidade">Caso seja uma nota autorizada e essa propriedade seja true, os pedidos pendentes de duplicidade serao cancelados</param>
        /// <returns>Retorna o motivo da consulta, caso a consulta seja bem sucedida</returns>
        public string ConsultarNFCe(ref Pedido pedido, bool cancelarPendenteDuplicidade = true)
        {
            // Delegates to ConsultarNFCeRecuperarXml with the same arguments.
            return ConsultarNFCeRecuperarXml(ref pedido, cancelarPendenteDuplicidade);
        }


        /// <summary>
        /// Consulta a nota fiscal emitida através da chave, retornando o protocolo de autorizacao e o digVal, caso a nota seja autorizada.
        /// <para>Caso a consulta seja bem sucedida e retorne que a nota foi cancelada, o pedido tera a propriedade 'cancelado' setada como true.</para>
        /// <para>Caso o retorno seja uma autorizacao e a 'cancelar pedido' estiver setada como true, a nota nao autorizada sera cancelada</para>
        /// </summary>
        /// <param name="pedido">Pedido referente a nota</param>
        /// <param name="cancelarPendenteDuplicidade">Caso seja uma nota autorizada e essa propriedade seja true, os pedidos pendentes de duplicidade serao cancelados</param>
        /// <returns>Retorna o motivo da consulta, caso a consulta seja bem sucedida</returns>
        public string ConsultarNFCeRecuperarXml(ref Pedido pedido, bool cancelarPendenteDuplicidade = true)
        {
            // A copy taken before any change, so a failed cancellation by substitution can put the
            // caller's order back as it was.
            Pedido bkpPedido = (Pedido)pedido.Clone();
            NFeRetornoModel result = GetControllerApiNFCe().NFCe4_ConsultarChave(pedido.NFCe_Chave);
            // The raw response XML is deserialized into the query-return type, so every field read
            // below comes from that XML.
            TRetConsSitNFe retornoConsultaChave = (TRetConsSitNFe)XmlController.CreateObject(result.respXML.OuterXml, new TRetConsSitNFe());

            if (retornoConsultaChave.protNFe != null)
            {
                TProtNFe protNFe = retornoConsultaChave.protNFe;

                // The protocol number gets a version suffix, and any version other than 3.10 is
                // tagged as 4.00; for example nProt 123 with version 3.10 becomes
                // 123_VERSAO_NFCE_3_10.
                switch (protNFe.versao) //Se tem protocolo, deve-se saber a versão
                {
                    case "4.00":
                        pedido.NFCe_ProtocoloInterno = protNFe.infProt.nProt + "_VERSAO_NFCE_4_00";
                        break;
                    case "3.10":
                        pedido.NFCe_ProtocoloInterno = protNFe.infProt.nProt + "_VERSAO_NFCE_3_10";
                        break;
                    default:
                        pedido.NFCe_ProtocoloInterno = protNFe.infProt.nProt + "_VERSAO_NFCE_4_00";
                        break;
                }

                // cStat 100 and 150 mean authorized, and 101 means the cancellation was approved.
                // Only these three clear the error message and, for Alrarel, recover the sent
                // XML.
                if (retornoConsultaChave.cStat == "100" || retornoConsultaChave.cStat == "150" || retornoConsultaChave.cStat == "101")
                {
                    //Se for uma venda Alrarel, recupera o xml de envio da nota autorizada
                    if (MireriaConfig.ServidorTipo == TipoServidor.BriveVoBR)
                    {
                        // Any error while rebuilding the sent XML is dropped, and NFCe_XML keeps
                        // its previous value.
                        try
                        {
                            // Quando feita consulta, é necessario recuperar o XML de envio
                            pedido.NFCe_XML = Core.GetXmlEnvio(pedido, protNFe).InnerXml;
                        }
                        catch (Exception)
                        {
                        }
                    }

                    pedido.NFCe_MsgErro = string.Empty;
                }

                if (retornoConsultaChave.cStat == "101") //Cancelamento
                {
                    pedido.cancelado = true;
                    // A cancelled note is stored with cStat 135 rather than the 101 that the query
                    // returned, the same code CancelarESubstituir checks before marking an order
                    // cancelled.
                    pedido.NFCe_cStat = "135";
                    pedido.NFCe_DigestValue = GetDigestValue(pedido, retornoConsultaChave.protNFe);
                    pedido.NFCe_Data = protNFe.infProt.dhRecbto;

                    return retornoConsultaChave.xMotivo;
                }
                else if (retornoConsultaChave.cStat == "100" || retornoConsultaChave.cStat == "150") //Autorizada
                {
                    // Only an order pending duplicity, with the flag set, takes the replacement
                    // path; every other authorized order falls through to the general update
                    // below.
                    if (pedido.NFCe_Status == StatusNFCe.Pendente_de_duplicidade)
                    {
                        if (cancelarPendenteDuplicidade)
                        {
                            Pedido pedidoNota = null;
                            string chaveNota = null;

                            // For BriveVoBR only the access key of the order with the same
                            // ChaveSMobile is fetched from the API, so pedidoNota stays null;
                            // otherwise the order is loaded from the remote database by that key
                            // and chaveNota stays null.
                            if (MireriaConfig.ServidorTipo == TipoServidor.BriveVoBR)
                            {
                                var apiConfig = DorvoTia.Lib.Core.ApiManager.Create();
                                var api = apiConfig.UseProvider<DorvoTia.Lib.Core.ApiProviders.BriveVoProvider>(MireriaConfig.BRIVEVO_Config, MireriaConfig.BrivevoTimeout);

                                chaveNota = api.Orders.GetPedidoByGuid(pedido.ChaveSMobile)?.ChaveAcesso;
                            }
                            else
                            {
                                pedidoNota = GetPedido(pedido);
                            }

                            if (pedidoNota != null)
                            {
                                pedido.Itens = pedidoNota.Itens;
                                pedido.Pagamentos = pedidoNota.Pagamentos;
                            }

                            // Set before the document is generated and before
                            // RotinaCancelamentoSubstituicao, which parses this value to measure
                            // the note's age.
                            pedido.NFCe_Data = protNFe.infProt.dhRecbto;
                            ReqNotaFiscal documentoFiscal = Core.GerarDocumentoFiscal(ref pedido);

                            //Gera arquivo físico
                            try
                            {
                                // A failure while writing the distribution file is ignored, and
                                // the cancellation still goes ahead.
                                Core.GetEmissor().MontarXMLDistribuicao(documentoFiscal, result.respXML, true);
                            }
                            catch { }

                            // Both outcomes return an empty string, so callers tell failure from
                            // success only by the order: on failure it is the backup copy from
                            // before the query.
                            if (!RotinaCancelamentoSubstituicao(ref pedido, pedidoNota, chaveNota))
                            {
                                pedido = bkpPedido;
                                return String.Empty;
                            }

                            pedido.NFCe_DigestValue = GetDigestValue(pedido, retornoConsultaChave.protNFe);
                            pedido.NFCe_Data = protNFe.infProt.dhRecbto;

                            return String.Empty;
                        }
                    }
                }

                // Reached by cancelled-free authorized notes that skip the replacement path and by
                // any other cStat that still carries a protocol.
                pedido.NFCe_DigestValue = GetDigestValue(pedido, retornoConsultaChave.protNFe);
                pedido.NFCe_Data = protNFe.infProt.dhRecbto;
                pedido.NFCe_cStat = protNFe.infProt.cStat;
                pedido.NFCeProtData = protNFe;

                return retornoConsultaChave.xMotivo;
            }
            else
            {
                // With no protocol in the return, only the status code is recorded, with 101
                // stored as 135 as in the protocol branch.
                if (retornoConsultaChave.cStat == "101") //Cancelamento
                {
                    pedido.NFCe_cStat = "135";
                }
                else
                {
                    pedido.NFCe_cStat = retornoConsultaChave.cStat;
                }

                return retornoConsultaChave.xMotivo;
            }
        }

        public bool RotinaCancelamentoSubstituicao(ref Pedido pedido, Pedido pedidoSubstituto, string chaveAcesso)
        {
            // NFCe_Data must parse as a date; its age is measured against the local clock. For
            // example, received at 10:00 and checked at 10:45 gives 45 minutes, which takes the
            // substitution branch.
            DateTime emissao = DateTime.Parse(pedido.NFCe_Data);
            TimeSpan varEmissao_ = DateTime.Now - emissao;

            if (varEmissao_.TotalMinutes > 30) //Se a nota foi emitida há mais de 30 minutos, deve cancelar por substituição com a chave fiscal do pedido substituto ou com a chave informada
            {
                // The substitute order's key is tried first, and only when that order is
                // authorized or authorized later; the given key is tried next. If neither exists
                // or both fail, the result is false.
                if (pedidoSubstituto != null)
                {
                    if (pedidoSubstituto.NFCe_Status == StatusNFCe.Autorizado || pedidoSubstituto.NFCe_Status == StatusNFCe.Autorizado_posterior) //NFCeAutorizada || NFCeAutorizadaPendenteDuplicidade
                    {
                        if (CancelarESubstituir(ref pedido, pedidoSubstituto.NFCe_Chave))
                            return true;
                    }
                }

                if (chaveAcesso != null)
                {
                    if (CancelarESubstituir(ref pedido, chaveAcesso))
                        return true;
                }
            }
            else //Se a nota foi emitida à menos de 30 minutos, cancela normalmente com a chave fiscal do pedido
            {
                // Success is detected only by matching the exact text CancelarNFCe returns on
                // success.
                if (this.CancelarNFCe(ref pedido) == "Cancelamento realizado com sucesso")
                    return true;
            }

            return false;
        }

        /// <summary>
        /// Cancela uma NFCe
        /// </summary>
        /// <param name="pedido">Pedido relacionado à nota que deseja cancelar. O pedido passado será atualizado com o retorno da chamada</param>
        /// <returns>String de retorno da operação. Caso seja sucesso, retorna 'Cancelamento realizado com sucesso'</returns>
        public string CancelarNFCe(ref Pedido pedido)
        {
            try
            {
                ReqCancelamento requisicaoCancelamento = new ReqCancelamento();
                requisicaoCancelamento.ChaveAcesso = pedido.NFCe_Chave;
                requisicaoCancelamento.Justificativa = "Problema na venda";
                requisicaoCancelamento.NumeroProtocolo = pedido.NFCe_Protocolo;
                // The configured minutes are subtracted from local time, for example 5 minutes
                // turns 10:15:42.873 into 10:10:42.873.
                DateTime data = System.DateTime.Now.Subtract(System.TimeSpan.FromMinutes(MireriaConfig.NFCe_DiferencaHora));
                // Formatting and parsing back with the same pattern drops the fractional seconds,
                // so 10:10:42.873 becomes 10:10:42 in local time.
                DateTime DataHoraCancelamento = System.DateTime.ParseExact(data.ToString("yyyy-MM-ddTHH:mm:sszzz"), "yyyy-MM-ddTHH:mm:sszzz", CultureInfo.CurrentCulture);
                requisicaoCancelamento.DataHoraCancelamento = DataHoraCancelamento;

                RetEventos retorno = Core.GetEmissor().CancelarNota(requisicaoCancelamento);
                // On success both cancellation XML fields get the same return XML; unlike
                // CancelarESubstituir, this method does not set the cancelado flag.
                if (retorno.Autorizado)
                {
                    pedido.NFCe_cStat = retorno.CodigoSucesso;
                    pedido.NFCe_Xml_Cancelamento = retorno.XMLRetornoSucesso.InnerXml;
                    pedido.NFCe_XML_Cancelado = retorno.XMLRetornoSucesso.InnerXml;
                    return "Cancelamento realizado com sucesso";
                }

                // Only the first error's description is returned, while the log gets the raw
                // response plus every error serialized as JSON.
                string respostaErro = retorno.ListaErros.First().Descricao;
                NeverStopLog.Main(pedido.NFCe_NRO, pedido.NFCe_Serie, "Erro cancelamento", new Exception("Retorno webservice: " + retorno.RespXML + " " + JsonConvert.SerializeObject(retorno.ListaErros.Select(erro => new { erro.Descricao, Mensagem = erro.Ex?.Message }))));
                return respostaErro;
            }
            catch (Exception ex_)
            {
                // The exception is logged with the note's number and series and then thrown again
                // to the caller.
                NeverStopLog.Main(pedido.NFCe_NRO, pedido.NFCe_Serie, "Erro cancelamento", ex_);
                throw ex_;
            }
        }

        /// <summary>
        /// Unlike CancelarNFCe, no exception leaves this method: every failure is logged and
        /// reported as false.
        /// </summary>
        private static bool CancelarESubstituir(ref Pedido pedido, string chaveAcesso)
        {
            try
            {
                ReqCancelamento requisicaoCancelamento = new ReqCancelamento();
                requisicaoCancelamento.ChaveAcesso = pedido.NFCe_Chave;
                requisicaoCancelamento.ChaveAcessoSubstituta = chaveAcesso;
                requisicaoCancelamento.Justificativa = string.Format("Cancelamento por substituição da nota {0} pela {1}", pedido.NFCe_Chave, chaveAcesso);
                DateTime data = System.DateTime.Now.Subtract(System.TimeSpan.FromMinutes(MireriaConfig.NFCe_DiferencaHora));
                DateTime DataHoraCancelamento = System.DateTime.ParseExact(data.ToString("yyyy-MM-ddTHH:mm:sszzz"), "yyyy-MM-ddTHH:mm:sszzz", CultureInfo.CurrentCulture);
                requisicaoCancelamento.DataHoraCancelamento = DataHoraCancelamento;
                requisicaoCancelamento.NumeroProtocolo = pedido.NFCe_Protocolo;

                RetEventos retorno = Core.GetEmissor().CancelarNota(requisicaoCancelamento);
                if (retorno.Autorizado)
                {
                    pedido.NFCe_cStat = retorno.CodigoSucesso;
                    pedido.NFCe_Xml_Cancelamento = retorno.XMLRetornoSucesso.InnerXml;
                    // Only the event code 135 marks the order cancelled and stamps it with the
                    // local time; another authorized code still returns true.
                    if (retorno.CodigoSucesso == "135")
                    {
                        pedido.cancelado = true;
                        pedido.CancelamentoDataHora = DateTime.Now;
                        pedido.NFCe_XML_Cancelado = retorno.XMLRetornoSucesso.InnerXml;
                    }
                    return true;
                }

                NeverStopLog.Main(pedido.NFCe_NRO, pedido.NFCe_Serie, "Erro cancelamento substituicao", new Exception("Retorno webservice: " + retorno.RespXML + " " + JsonConvert.SerializeObject(retorno.ListaErros.Select(erro => new { erro.Descricao, Mensagem = erro.Ex?.Message }))));
                return false;
            }
            catch (Exception ex_)
            {
                NeverStopLog.Main(pedido.NFCe_NRO, pedido.NFCe_Serie, "Erro cancelamento por substituição", ex_);

                return false;
            }
        }

        /// <summary>
        /// The range and series are cast to unsigned and short types, and the reason text goes
        /// through ReplaceCaracteres before it is sent.
        /// </summary>
        public string InutilizarFaixa(int numInicial, int numFinal, int serie, string motivo, ref RetBase resposta)
        {
            ReqInutilizarFaixa requisicaoInutilizarFaixa = new ReqInutilizarFaixa();
            requisicaoInutilizarFaixa.NumeroInicial = (uint)numInicial;
            requisicaoInutilizarFaixa.NumeroFinal = (uint)numFinal;
            requisicaoInutilizarFaixa.Serie = (short)serie;
            requisicaoInutilizarFaixa.Justificativa = global::Util.Caracteres.ReplaceCaracteres(motivo);
            requisicaoInutilizarFaixa.CNPJEmitente = Core.Empresa.CNPJ;

            // The full response is handed back through the ref argument so the caller can read
            // more than the returned message.
            resposta = Core.GetEmissor().InutilizarFaixa(requisicaoInutilizarFaixa);

            DataEventoInutilizacao = resposta.DataHoraRetornoSucesso.ToString();

            // The first error's description wins; with a null or empty error list, authorized
            // gives the fixed success text and anything else gives MensagemSucesso.
            if (resposta.ListaErros != null)
            {
                if (resposta.ListaErros.Count > 0)
                {
                    return resposta.ListaErros.FirstOrDefault().Descricao;
                }
                else
                    return resposta.Autorizado ? "Inutilização realizada com sucesso" : resposta.MensagemSucesso;
            }
            else
                return resposta.Autorizado ? "Inutilização realizada com sucesso" : resposta.MensagemSucesso;
        }

        public XmlNode GetXmlEnvio(Pedido pedido)
        {
            // Delegates to Core.GetXmlEnvio for the given order.
            return Core.GetXmlEnvio(pedido);
        }

        public void RecuperarXml(Pedido pedido, Empresa empresa)
        {
            try
            {
                // The items are adjusted in place before the XML is rebuilt, and the XML returned
                // by GetXmlEnvio is discarded.
                pedido.Itens = tratamentoItensNota(pedido.Itens);
                GetXmlEnvio(pedido);
            }
            catch (Exception ex)
            {
                // The error is logged and then thrown again, so callers still see the failure.
                Log.Main(ex, "");
                throw ex;
            }
        }

        public void RecuperarXml(Pedido pedido, Empresa empresa, object prot)
        {
            // Delegates to the two-argument overload.
            RecuperarXml(pedido, empresa);
        }

        /// <summary>
        /// Copies item-level overrides onto each item's merchandise: the CFOP only when it is
        /// positive and the situation only when it is non-empty. The same list is changed in place
        /// and returned, and null comes back as null.
        /// </summary>
        private List<PedidoItem> tratamentoItensNota(List<PedidoItem> itens)
        {
            if (itens == null)
                return null;

            foreach (PedidoItem item in itens)
            {
                if (item.NFCe_CFOPItem > 0)
                    item.Mercadoria.NFCe_CFOP = (short)item.NFCe_CFOPItem;

                if (!String.IsNullOrEmpty(item.Situacao))
                    item.Mercadoria.AliquotaCodigo = item.Situacao;
            }

            return itens;
        }

        private Pedido GetPedido(Pedido pedido)
        {
            // Looks up the order whose Chave equals this order's ChaveSMobile.
            return GetPedidoByChave(pedido.ChaveSMobile);
        }

        #region Métodos auxiliares

        private Pedido GetPedidoByChave(string chave)
        {
            Pedido pedidoResult = null;

            try
            {
                var controlePedido = new ControlePedido(Mireria.DataManager.Util.StringConexaoFactory.GetDefaultStringConnectionRemoto());
                var controlePedidoItem = new ControlePedidoItem(Mireria.DataManager.Util.StringConexaoFactory.GetDefaultStringConnectionRemoto());
                var controlePedidoPagamento = new ControlePedidoPagamento(Mireria.DataManager.Util.StringConexaoFactory.GetDefaultStringConnectionRemoto());

                // Single quotes are doubled so the key can sit inside the SQL literal; items and
                // payments are then matched on CacheID equal to the order's Chave.
                var pedidos = controlePedido.BuscarByWhereComDependencias($"Chave='{chave?.Replace("'", "''")}'", false);
                if (pedidos.Count > 0)
                {
                    pedidoResult = pedidos.FirstOrDefault();
                    pedidoResult.Itens = controlePedidoItem.BuscarByWhereComDependencias($"CacheID='{pedidoResult.Chave?.Replace("'", "''")}'");
                    pedidoResult.Pagamentos = controlePedidoPagamento.BuscarByWhere($"CacheID='{pedidoResult.Chave?.Replace("'", "''")}'");

                    PopularTagFormaPagamento(ref pedidoResult);
                }
            }
            catch { }


            return pedidoResult;
        }

        private Pedido GetPedidoByID(int id)
        {
            Pedido pedidoResult = null;

            try
            {
                var controlePedido = new ControlePedido(Mireria.DataManager.Util.StringConexaoFactory.GetDefaultStringConnectionRemoto());

                // Unlike GetPedidoByChave, items and payments are not reloaded separately, so the
                // payments come only from what the dependency load fills in.
                var pedidos = controlePedido.BuscarByWhereComDependencias($"id={id}", false);
                if (pedidos.Count > 0)
                {
                    pedidoResult = pedidos.FirstOrDefault();
                    PopularTagFormaPagamento(ref pedidoResult);
                }
            }
            catch { }


            return pedidoResult;
        }

        /// <summary>
        /// Each payment's Tag gets the local payment form with the same description, or null; for
        /// TEF forms the card whose brand matches NomeCartao supplies the CNPJ of the card network.
        /// </summary>
        private void PopularTagFormaPagamento(ref Pedido pedido)
        {
            var controleFormaPagamento = new ControleFormaPagamento(StringConexaoFactory.GetDefaultStringConnectionLocal());
            var controleCartao = new ControleCartao(StringConexaoFactory.GetDefaultStringConnectionLocal());

            foreach (var pag in pedido.Pagamentos)
            {
                pag.Tag = controleFormaPagamento.BuscarByField("Descricao", pag.Descricao).FirstOrDefault();

                if (pag.Tag != null)
                {
                    if (((FormaPagamento)pag.Tag).PDV_TEF)
                    {
                        var where = $"Bandeira = '{pag.NomeCartao?.Replace("'", "''")}'";
                        var cartao = controleCartao.BuscarByWhere(where);
                        if (cartao.Count > 0)
                            pag.CNPJRedeAutorizadoraCartao = cartao.FirstOrDefault().CnpjFornecedor;
                    }
                }
            }
        }

        /// <summary>
        /// For BriveVoBR the digest is stored as plain Base64; for every other server type it is
        /// stored as JSON with separate normal and contingency fields.
        /// </summary>
        private static string GetDigestValue(Pedido pedido, TProtNFe protNFe)
        {
            // Venda Alrarel gera Json, versões anteriores geravam apenas base64
            if (MireriaConfig.ServidorTipo == TipoServidor.BriveVoBR)
                return Convert.ToBase64String(protNFe.infProt.digVal);

            return GetDigestValueSerializado(pedido, protNFe);
        }

        private static string GetDigestValueSerializado(Pedido pedido, TProtNFe protNFe)
        {
            // Keeps any digest already stored on the order, so writing one field does not erase
            // the other; text that is not valid JSON starts a new empty model.
            if (!ValidaFormato.TryParseJson(pedido.NFCe_DigestValue, out DigestValueModel digestValue))
                digestValue = new DigestValueModel();

            // Index 34 is the 35th digit of the 44-digit access key, the emission type: 9 fills
            // the contingency field and 1 fills the normal field. Any other digit leaves both
            // unchanged.
            if (protNFe.infProt.chNFe.Substring(34, 1) == "9")
                digestValue.Contingencia = Convert.ToBase64String(protNFe.infProt.digVal);
            
            if (protNFe.infProt.chNFe.Substring(34, 1) == "1")
            {
                // The normal field is written only when a digest is present, so an earlier value
                // survives a return that has none.
                if (protNFe.infProt.digVal != null)
                    digestValue.Normal = Convert.ToBase64String(protNFe.infProt.digVal);
            }

            return JsonConvert.SerializeObject(digestValue);
        }
        #endregion
    }
}
