/*
 * Fetches pre-sale orders from /api/vendas/vendas/pre-venda, reading every result page and merging
 * them into one PedidoPreVenda. The public Get turns its dates into text with TratamentoData and
 * calls GetAll. GetAll loops page by page through the private Get, which appends /page/N to the
 * path and hands off to GetWebService. GetWebService builds the query, sends it through
 * WebController.REQUISICAO and maps the reply. The page count comes from each reply, so pages are
 * fetched strictly in order.
 */
using IntegracaoBriveVo.API.Models.BriveVo.API;
using IntegracaoBriveVo.Controller;
using IntegracaoBriveVo.Models;
using IntegracaoBriveVo.Models.BriveVo;
using IntegracaoBriveVo.Util;
using Newtonsoft.Json.Linq;
using RestSharp;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;

namespace IntegracaoBriveVo.API.Controller
{
    public class ControllerPedidoPreVenda 
    {
        private ConfigModel mConfig;

        public ControllerPedidoPreVenda(ConfigModel config)
        {
            this.mConfig = config;
        }

        /// <summary>
        /// numero_nfce, serie and numero_documento always go into the query; the other filters are
        /// sent only when set, and inutilizada only when false.
        /// </summary>
        public PedidoPreVenda Get(long numero_nfce, int serie, DateTime? data_inicial, DateTime? data_final, bool? faturada, bool? cancelada, long numero_documento = 0, long caixa_funcoes_id = 0, int numero_pre_venda = 0, bool pendente = false, bool pre_venda_pdv = false, bool inutilizada = true)
        {
            return GetAll("/api/vendas/vendas/pre-venda", numero_nfce, serie, TratamentoData(data_inicial), TratamentoData(data_final), faturada, cancelada, numero_documento, caixa_funcoes_id, numero_pre_venda, pendente, pre_venda_pdv, inutilizada);
        }

        private PedidoPreVenda Get(long page, string endPoint, long numero_nfce, int serie, string data_inicial, string data_final, bool? faturada, bool? cancelada, long numero_documento = 0, long caixa_funcoes_id = 0, int numero_pre_venda = 0, bool pendente = false, bool pre_venda_pdv = false, bool inutilizada = true)
        {
            // Page 2 of the default path becomes /api/vendas/vendas/pre-venda/page/2, and the
            // query string is added after this.
            endPoint = endPoint + "/page/" + page.ToString();
            return GetWebService(endPoint, numero_nfce, serie, data_inicial, data_final, faturada, cancelada, numero_documento, caixa_funcoes_id, numero_pre_venda, pendente, pre_venda_pdv, inutilizada);
        }

        /// <summary>
        /// Traz todos os itens de pre-venda do PDV, usando a paginação automática
        /// </summary>
        /// <param name="endpoint">End-Point da requisição</param>
        public PedidoPreVenda GetAll(string endpoint, long numero_nfce, int serie, string data_inicial, string data_final, bool? faturada, bool? cancelada, long numero_documento = 0, long caixa_funcoes_id = 0, int numero_pre_venda = 0, bool pendente = false, bool pre_venda_pdv = false, bool inutilizada = true)
        {
            // Starting totalPaginas at 1 makes sure the first page is requested; the real count
            // replaces it after each reply.
            long pagina = 1;
            long totalPaginas = 1;

            PedidoPreVenda pedidoPre = new PedidoPreVenda();
            pedidoPre.data = new List<PedidoPreVendaData>();

            while (pagina <= totalPaginas)
            {
                PedidoPreVenda retorn = Get(pagina, endpoint, numero_nfce, serie, data_inicial, data_final, faturada, cancelada, numero_documento, caixa_funcoes_id, numero_pre_venda, pendente, pre_venda_pdv, inutilizada);
                // A failing page is returned as it is, so items gathered from earlier pages are
                // dropped and the caller gets that page's error.
                if (!retorn.valido)
                    return retorn;
                // date_sync keeps the last page's value, and valido is set true once a page
                // succeeds.
                pedidoPre.date_sync = retorn.date_sync;
                pedidoPre.data.AddRange(retorn.data);
                pedidoPre.valido = true;

                // The raw JSON of every page is joined end to end, not merged into one document.
                pedidoPre.JSONResposta += retorn.JSONResposta;
                // A failed page is returned above, before its meta is read.
                totalPaginas = retorn.meta.page.count;
                pagina++;
            }
            return pedidoPre;
        }

        private PedidoPreVenda GetWebService(string endPoint, long numero_nfce, int serie, string data_inicial, string data_final, bool? faturada, bool? cancelada, long numero_documento, long caixa_funcoes_id, int numero_pre_venda = 0, bool pendente = false, bool pre_venda_pdv = false, bool inutilizada = true)
        {
            RequisicaoModel requisicao = new RequisicaoModel();

            string txtFaturada = "";
            string txtCancelada = "";
            string txtCaixaFuncoes = "";
            string txtDataInicial = "";
            string txtDataFinal = "";
            string txtNumPreVenda = "";
            string txtPendente = "";
            string txtPreVendaPDV = "";
            string txtInutilizada = "";

            // Nullable flags are sent only when they have a value; string.Format writes them as
            // True or False, which the ToLower below turns into true or false.
            if (faturada.HasValue) txtFaturada = string.Format("&faturada={0}", faturada);
            if (cancelada.HasValue) txtCancelada = string.Format("&cancelada={0}", cancelada);
            if (caixa_funcoes_id > 0) txtCaixaFuncoes = string.Format("&caixa_funcoes_id={0}", caixa_funcoes_id);
            // A null date leaves the filter out, but an empty string from TratamentoData still
            // sends data_inicial= with no value.
            if (data_inicial != null) txtDataInicial = "&data_inicial=" + data_inicial;
            if (data_final != null) txtDataFinal = "&data_final=" + data_final;
            if (numero_pre_venda > 0) txtNumPreVenda = string.Format("&numero_pre_venda={0}", numero_pre_venda);
            if (pendente) txtPendente = "&pendente=true";
            if (pre_venda_pdv) txtPreVendaPDV = "&pre_venda_pdv=true";
            if (!inutilizada) txtInutilizada = "&inutilizada=false";

            // The whole path and query are lower-cased. Example: numero_nfce 10, serie 1, faturada
            // true and numero_documento 0 on page 1 give
            // /api/vendas/vendas/pre-venda/page/1?numero_nfce=10&serie=1&faturada=true&numero_documento=0.
            requisicao.EndPoint = endPoint + string.Format("?numero_nfce={0}&serie={1}{2}{3}&numero_documento={4}{5}{6}{7}{8}{9}{10}{11}",
                                     numero_nfce, serie, txtFaturada, txtCancelada, numero_documento, txtCaixaFuncoes, txtDataInicial, txtDataFinal, txtNumPreVenda, txtPendente, txtPreVendaPDV, txtInutilizada).ToLower();

            RespostaModel resposta = WebController.REQUISICAO(this.mConfig, requisicao, false, true);

            RespostaGeneric respGeneric = new RespostaGeneric();
            PedidoPreVenda preVenda = new PedidoPreVenda();

            // Non-200 replies put the status and message in human, add the raw body to message,
            // and keep the body in JSONResposta.
            if (resposta.CodigoHTTP != 200)
            {
                preVenda.valido = false;
                preVenda.human = "Erro " + resposta.CodigoHTTP.ToString() + " - " + resposta.Mensagem;
                preVenda.message = "Erro " + resposta.CodigoHTTP.ToString() + " - " + resposta.Mensagem + " - " + resposta.RespJSON?.ToString();
                preVenda.JSONResposta = resposta.RespJSON?.ToString();
                return preVenda;
            }
            else
            {
                respGeneric = (RespostaGeneric)JSONController.ConverterParaObjeto(resposta.RespJSON.ToString(), respGeneric);

                // Only code 1 maps the whole body into PedidoPreVenda; GetAll then reads its data
                // and meta.page.count.
                if (respGeneric.code == 1)
                {
                    preVenda = (PedidoPreVenda)JSONController.ConverterParaObjeto(resposta.RespJSON.ToString(), preVenda);
                    preVenda.valido = true;
                    preVenda.JSONResposta = resposta.RespJSON.ToString();

                    return preVenda;
                }
                else
                {
                    // Any other code returns blank message and human with the raw JSON and valido
                    // false, so GetAll stops at this page.
                    preVenda.valido = false;
                    preVenda.message = "";
                    preVenda.human = "";
                    preVenda.JSONResposta = resposta.RespJSON.ToString();
                    return preVenda;
                }
            }
        }

        private string getErrosFromData(string result)
        {
            string erros = string.Empty;

            try
            {
                List<string> res = new List<string>();
                JObject Jsonreader = JObject.Parse(result);

                var dataResult = ((JToken)Jsonreader).Children().FirstOrDefault(w => w.Path == "data").Values();
                foreach (JProperty item in dataResult)
                {
                    StringBuilder errosAux = new StringBuilder();
                    foreach (var subItem in item.Values())
                    {
                        errosAux.Append(subItem.ToString() + "; ");
                    }

                    if (item.Name == "erros")
                    {
                        if(!string.IsNullOrEmpty(errosAux.ToString().TrimEnd(';').Trim()))
                            res.Add(item.Name + ": " + errosAux.ToString().TrimEnd(';').Trim());
                    }
                }

                foreach (var item in res)
                {
                    erros += item.ToString();
                }

                erros = erros.Trim().TrimEnd(';').Trim().TrimEnd(':').Trim();

                return erros;
            }
            catch (Exception)
            {

            }
            return erros;
        }

        /// <summary>
        /// Turns a date into yyyy-MM-dd text, an unset DateTime (its default value) into an empty
        /// string, and null into null. GetWebService omits a null but sends an empty string as an
        /// empty filter.
        /// </summary>
        private string TratamentoData(DateTime? data)
        {
            if (data == new DateTime())
            {
                return string.Empty;
            }
            else
            {
                return data?.ToString("yyyy-MM-dd");
            }
        }
    }
}
