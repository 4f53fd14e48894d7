/*
 * Reads and writes receipt records on the remote financial API through WebController.REQUISICAO,
 * using the ConfigModel given to the constructor for every request. Add serializes a model to JSON
 * and posts it as one form field. The listing Get turns its dates into text and hands them to
 * GetAll, which requests page after page and merges each page's data into one result. Every
 * request first maps a non-200 HTTP status to an error result. Otherwise the body's code field
 * decides the outcome: 1 is success, 8 copies the server's human text and messages, and any other
 * code is a failure.
 */
using IntegracaoBriveVo.API.Models.BriveVo.API;
using IntegracaoBriveVo.Attributes;
using IntegracaoBriveVo.Controller;
using IntegracaoBriveVo.Models;
using IntegracaoBriveVo.Models.BriveVo;
using Newtonsoft.Json.Linq;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;

namespace IntegracaoBriveVo.API.Controller
{
    public class ControllerFinanceiroRecebimento
    {
        #region Variáveis e Eventos

        public delegate void AtualizacaoStatusEventHandler(double atual, int total);
        public static event AtualizacaoStatusEventHandler AtualizacaoStatusEvent;

        /// <summary>
        /// Set once by the constructor and passed to WebController.REQUISICAO on every request this
        /// class makes.
        /// </summary>
        private ConfigModel mConfig;

        #endregion

        #region Construtores

        public ControllerFinanceiroRecebimento(ConfigModel config)
        {
            mConfig = config;
        }

        #endregion

        #region Base

        /// <summary>
        /// The JSON goes in the form field "recebimento". On success the result has Valido and
        /// Adicionado set and the raw response in RespJSON, so callers can read fields the server
        /// generated.
        /// </summary>
        public virtual RespostaGeneric Add(IntegracaoBriveVo.API.Models.BriveVo.API.FinanceiroRecebimentoAdd modelo)
        {
            return AddWebService(modelo, "/api/financeiros/recebimento", "recebimento");
        }

        /// <summary>
        /// Listagem de Recebimentos
        /// </summary>
        /// <param name="client_id">Id do Cliente para retornar os dados</param>
        /// <param name="forma_pagamento_id">Id da forma de pagamento [ FORMA_PAGAMENTO_DINHEIRO | FORMA_PAGAMENTO_VALE_PRESENTE | FORMA_PAGAMENTO_CARTAO_CREDITO | FORMA_PAGAMENTO_SELECIONADO ]</param>
        /// <param name="data_inicial">Data para inicio do filtro</param>
        /// <param name="data_final">Data de fim para o filtro</param>
        public FinanceiroRecebimento Get(int client_id, string forma_pagamento_id, DateTime data_inicial, DateTime data_final)
        {

            // "0" counts as no payment-method filter. String.Format writes null as an empty
            // string, so the query ends up with forma_pagamento_id= and no value.
            if(forma_pagamento_id == "0")
                forma_pagamento_id = null;

            // Each date becomes yyyy-MM-dd text, or an empty string when it is default(DateTime),
            // before paging starts.
            return GetAll("/api/financeiros/recebimento", client_id, forma_pagamento_id, TratamentoData(data_inicial), TratamentoData(data_final));
        }

        /// <summary>
        /// Get All personalizado para Recebimentos
        /// </summary>
        /// <param name="endpoint">EndpOint buscado pelo sistema</param>
        /// <param name="client_id">Id do cliente para retorno dos dados</param>
        /// <param name="forma_pagamento_id">Forma de Pagamento para retorno dos dados [ FORMA_PAGAMENTO_DINHEIRO | FORMA_PAGAMENTO_VALE_PRESENTE | FORMA_PAGAMENTO_CARTAO_CREDITO | FORMA_PAGAMENTO_SELECIONADO ]</param>
        /// <param name="data_inicial">Data Incial da consulta</param>
        /// <param name="data_final">Data Final para a consulta</param>
        public FinanceiroRecebimento GetAll(string endpoint, int client_id, string forma_pagamento_id, string data_inicial, string data_final)
        {

            // PaginaTotal starts at 1 so the loop runs at least once. After each page it is
            // replaced by meta.page.count, so a first response with count 3 leads to requests for
            // pages 1, 2 and 3, and the loop stops when PaginaAtual reaches 4.
            long PaginaAtual = 1;
            long PaginaTotal = 1;

            FinanceiroRecebimento Retorno = new FinanceiroRecebimento();
            Retorno.data = new List<FinanceiroRecebimentoData>();
            while(PaginaAtual <= PaginaTotal)
            {
                var result = Get(PaginaAtual, endpoint, client_id, forma_pagamento_id, data_inicial, data_final);
                // date_sync and valido are overwritten on every page, so only the last page's
                // values reach the caller, while data accumulates across all pages.
                Retorno.date_sync = result.date_sync;
                if(result.data != null)
                    Retorno.data.AddRange(result.data);
                Retorno.valido = result.valido;
                // Each page's raw JSON is appended in order, so JSONResposta holds several JSON
                // documents joined together, not one parseable document.
                Retorno.JSONResposta = Retorno.JSONResposta + result.JSONResposta;

                // Reset to 0 so that a response without meta, such as an HTTP error result, ends
                // the loop after the current page instead of reusing the previous page count.
                PaginaTotal = 0;
                if(result.meta != null)
                    PaginaTotal = result.meta.page.count;
                PaginaAtual++;
            }
            return Retorno;
        }

        /// <summary>
        /// Buscar um Recebimento
        /// </summary>
        /// <param name="status">Status do financeiro de recebimento [ STATUS_ABERTO | STATUS_PAGO | STATUS_CANCELADO ]</param>
        public FinanceiroRecebimento Get(int pedido, string status)
        {
            // Uses a different path from the listing and adds no /page/ suffix, so only one
            // response is fetched, through GetWebService(string).
            return Get("/api/api-financeiro/financeiro/receber?status=" + status + "&venda_id=" + pedido);
        }

        /// <summary>
        /// Sends the model as JSON in a PUT to endpoint/id and writes the request and the response
        /// to the console. With code 1 the response's top-level "data" value is read as a long into
        /// ChaveIDRetorno, and Valido and Atualizado are set.
        /// </summary>
        private RespostaGeneric EditWebService(FinanceiroRecebimentoData model, long id, string endpoint, string parameterName)
        {
            var reqModel = new RequisicaoModel();
            reqModel.Metodo = Method.PUT;
            // Trimming first keeps the path to a single slash: "/api/x/" with id 5 and "/api/x"
            // with id 5 both give "/api/x/5".
            reqModel.EndPoint = endpoint.TrimEnd('/') + '/' + id.ToString();
            var json = JSONController.ConverterParaJSON<FinanceiroRecebimentoData>(model, false, false);

            Console.WriteLine("EDIT REQUISIÇÃO");
            Console.WriteLine(json);

            reqModel.FORMRequisicao = new System.Collections.Specialized.NameValueCollection();
            reqModel.FORMRequisicao.Add(parameterName, json);
            var resposta = WebController.REQUISICAO(mConfig, reqModel);

            Console.WriteLine("EDIT RESPOSTA");
            Console.WriteLine(resposta.RespJSON?.ToString());

            RespostaGeneric retorno = new RespostaGeneric();

            // Non-200 returns before the body is parsed. RespJSON may be null on this path, hence
            // the ?. operator.
            if (resposta.CodigoHTTP != 200)
            {
                retorno.Valido = false;
                retorno.human = "Erro " + resposta.CodigoHTTP.ToString() + " - " + resposta.Mensagem;
                retorno.message = "Erro " + resposta.CodigoHTTP.ToString() + " - " + resposta.Mensagem + " - " + resposta.RespJSON?.ToString();
                return retorno;
            }

            var ret = (RespostaGeneric)JSONController.ConverterParaObjeto(resposta.RespJSON.ToString(), new RespostaGeneric());

            if(ret.code == 1)
            {

                JObject jo = JObject.Parse(resposta.RespJSON.ToString());
                IEnumerable<JToken> list = jo.Children().Where(w => w.Path == "data").Values();
                retorno.ChaveIDRetorno = list.FirstOrDefault().Value<long>();

                retorno.Valido = true;
                retorno.Atualizado = true;
                retorno.human = "Atualizado com Sucesso";
                return retorno;

            }
            else
            if(ret.code == 8)
            {
                retorno.code = ret.code;
                retorno.human = ret.human + ": ";
                retorno.message = ret.message;
                List<string> lista = new List<string>();
                JObject jo = JObject.Parse(resposta.RespJSON.ToString());
                // For code 8 the top-level "data" must be an object whose properties each hold a
                // list of messages. Each property becomes "name: msg1; msg2; ", so
                // {"valor":["obrigatório"]} appends "valor: obrigatório; ". Valido is not set on
                // this path.
                IEnumerable<JToken> list = jo.Children().Where(w => w.Path == "data").FirstOrDefault().Values();
                foreach (JProperty child in list)
                {
                    StringBuilder sb = new StringBuilder();
                    foreach (JToken ch in child.Values())
                        sb.Append(ch.ToString() + "; ");
                    lista.Add(child.Name + ": " + sb.ToString());
                }
                foreach (string cont in lista)
                    retorno.message += cont.ToString();
                // Strips trailing spaces, then ';', then ':', so "... valor: obrigatório; " ends
                // as "... valor: obrigatório".
                retorno.message = retorno.message.Trim().TrimEnd(';').Trim().TrimEnd(':').Trim();
                return retorno;
            }
            else
            {
                retorno.Valido = false;
                retorno.message = ret.message;
                retorno.human = ret.human;
                return retorno;
            }

        }

        /// <summary>
        /// POSTs the model as JSON in one form field. A non-empty data.erros list overrides
        /// everything else in the response, so even a code 1 response is then reported through the
        /// failure branches.
        /// </summary>
        private RespostaGeneric AddWebService(FinanceiroRecebimentoAdd model, string endpoint, string parameterName)
        {
            var reqModel = new RequisicaoModel();
            reqModel.Metodo = Method.POST;
            reqModel.EndPoint = endpoint.TrimEnd('/');
            var json = JSONController.ConverterParaJSON<FinanceiroRecebimentoAdd>(model, false, false);
            reqModel.FORMRequisicao = new System.Collections.Specialized.NameValueCollection();
            reqModel.FORMRequisicao.Add(parameterName, json);
            var resposta = WebController.REQUISICAO(mConfig, reqModel);

            RespostaGeneric retorno = new RespostaGeneric();

            if (resposta.CodigoHTTP != 200)
            {
                // -1 marks a failure at the HTTP level, so it stays distinct from the codes the
                // server returns in the body.
                retorno.code = -1;
                retorno.Valido = false;
                retorno.human = "Erro " + resposta.CodigoHTTP.ToString() + " - " + resposta.Mensagem;
                retorno.message = "Erro " + resposta.CodigoHTTP.ToString() + " - " + resposta.Mensagem + " - " + resposta.RespJSON?.ToString();
                return retorno;
            }

            var ret = (RespostaGeneric)JSONController.ConverterParaObjeto(resposta.RespJSON.ToString(), new RespostaGeneric());

            // Errors are extracted before the code is checked. If text is found, the code 1 branch
            // is skipped and ret.message is replaced by that text.
            String erros = getErrosFromData(resposta.RespJSON.ToString());
            if (String.IsNullOrEmpty(erros))
            {
                if (ret.code == 1)
                {
                    JObject jo = JObject.Parse(resposta.RespJSON.ToString());
                    IEnumerable<JToken> list = jo.Children().Where(w => w.Path == "data").Values();
                    retorno.Valido = true;
                    retorno.Adicionado = true;
                    retorno.human = "Cadastrado com Sucesso";
                    retorno.RespJSON = resposta.RespJSON.ToString();
                    return retorno;

                }
            }


            if (!String.IsNullOrEmpty(erros))
                ret.message = erros;

            // Code 8 gets ": " appended to human so the caller can show human followed by message.
            // Valido is not set on this path.
            if (ret.code == 8)
            {
                retorno.code = ret.code;
                retorno.human = ret.human + ": ";
                retorno.message = ret.message;

                return retorno;

            }
            else
            {
                retorno.Valido = false;
                retorno.message = ret.message;
                retorno.human = ret.human;
                return retorno;
            }

        }

        /// <summary>
        /// Buscar uma listagem de Recebimento dado um endpoint
        /// </summary>
        private FinanceiroRecebimento Get(long page, string endPoint, int client_id, string forma_pagamento_id, string data_inicial, string data_final)
        {
            // The page is added as a path segment before GetWebService appends the query, e.g.
            // page 2 gives "/api/financeiros/recebimento/page/2?cliente_id=...".
            string endpoint = endPoint + "/page/" + page.ToString();
            return GetWebService(endpoint, client_id, forma_pagamento_id, data_inicial, data_final);
        }

        /// <summary>
        /// Buscar Recebimentos recurso para chamar o WS dado determinado endpoint
        /// </summary>
        private FinanceiroRecebimento Get(string endPoint)
        {
            return GetWebService(endPoint);
        }

        /// <summary>
        /// Recurso de chamada WS
        /// </summary>
        private FinanceiroRecebimento GetWebService(string endPoint)
        {
            var reqModel = new RequisicaoModel();
            reqModel.EndPoint = endPoint;
            var resposta = WebController.REQUISICAO(mConfig, reqModel);

            RespostaGeneric retorno = new RespostaGeneric();
            FinanceiroRecebimento mod = new FinanceiroRecebimento();
            if (resposta.CodigoHTTP != 200)
            {
                mod.valido = false;
                mod.human = "Erro " + resposta.CodigoHTTP.ToString() + " - " + resposta.Mensagem;
                mod.message = "Erro " + resposta.CodigoHTTP.ToString() + " - " + resposta.Mensagem + " - " + resposta.RespJSON?.ToString();
                mod.JSONResposta = resposta.RespJSON?.ToString();
                return mod;
            }

            retorno = (RespostaGeneric)JSONController.ConverterParaObjeto(resposta.RespJSON.ToString(), retorno);
            if (retorno.code == 1)
            {
                mod = (FinanceiroRecebimento)JSONController.ConverterParaObjeto(resposta.RespJSON.ToString(), mod);
                mod.valido = true;
                mod.JSONResposta = resposta.RespJSON.ToString();
                return mod;

            }
            else
            {
                mod.valido = false;
                mod.message = "";
                mod.human = "";
                mod.JSONResposta = resposta.RespJSON.ToString();
                return mod;
            }

        }

        /// <summary>
        /// The client_id parameter is sent as cliente_id. Client 7 with no payment method and empty
        /// dates adds "?cliente_id=7&amp;forma_pagamento_id=&amp;data_inicial=&amp;data_final=" to
        /// the endpoint.
        /// </summary>
        private FinanceiroRecebimento GetWebService(string endPoint, int client_id, string forma_pagamento_id, string data_inicial, string data_final)
        {
            var reqModel = new RequisicaoModel();
            reqModel.EndPoint = endPoint + String.Format("?cliente_id={0}&forma_pagamento_id={1}&data_inicial={2}&data_final={3}", client_id, forma_pagamento_id, data_inicial, data_final);
            var resposta = WebController.REQUISICAO(mConfig, reqModel);

            RespostaGeneric retorno = new RespostaGeneric();
            FinanceiroRecebimento mod = new FinanceiroRecebimento();
            if (resposta.CodigoHTTP != 200)
            {
                mod.valido = false;
                mod.human = "Erro " + resposta.CodigoHTTP.ToString() + " - " + resposta.Mensagem;
                mod.message = "Erro " + resposta.CodigoHTTP.ToString() + " - " + resposta.Mensagem + " - " + resposta.RespJSON?.ToString();
                mod.JSONResposta = resposta.RespJSON?.ToString();
                return mod;
            }

            retorno = (RespostaGeneric)JSONController.ConverterParaObjeto(resposta.RespJSON.ToString(), retorno);
            if (retorno.code == 1)
            {
                mod = (FinanceiroRecebimento)JSONController.ConverterParaObjeto(resposta.RespJSON.ToString(), mod);
                mod.valido = true;
                mod.JSONResposta = resposta.RespJSON.ToString();
                return mod;

            }
            else
            {
                mod.valido = false;
                mod.message = "";
                mod.human = "";
                mod.JSONResposta = resposta.RespJSON.ToString();
                return mod;
            }

        }

        /// <summary>
        /// Looks in the top-level "data" object for a property named "erros" and joins its items
        /// into "erros: a; b". Any exception, such as no "data", a data value that is not an
        /// object, or unparseable JSON, is caught and gives an empty string, which callers read as
        /// no errors.
        /// </summary>
        private string getErrosFromData(string result)
        {
            string erros = string.Empty;
            try
            {
                List<string> lista = new List<string>();
                JObject jo = JObject.Parse(result);
                IEnumerable<JToken> list = jo.Children().Where(w => w.Path == "data").FirstOrDefault().Values();
                foreach (JProperty child in list)
                {
                    StringBuilder sb = new StringBuilder();
                    foreach (JToken ch in child.Values())
                        sb.Append(ch.ToString() + "; ");
                    if (child.Name == "erros")
                    {
                        // An empty erros list, such as "erros": [], adds nothing, so the caller
                        // treats the response as free of errors.
                        if (!string.IsNullOrEmpty(sb.ToString().TrimEnd(';').Trim()))
                            lista.Add(child.Name + ": " + sb.ToString().TrimEnd(';').Trim());
                    }
                }
                foreach (string cont in lista)
                    erros += cont.ToString();
                erros = erros.Trim().TrimEnd(';').Trim().TrimEnd(':').Trim();
                return erros;
            }
            catch (Exception)
            {
                return erros;
            }
        }

        /// <summary>
        /// default(DateTime) means no date filter and becomes an empty string. Any other date keeps
        /// only its date part as yyyy-MM-dd.
        /// </summary>
        private string TratamentoData(DateTime data)
        {
            if (data == default(DateTime))
                return string.Empty;
            else
                return data.ToString("yyyy-MM-dd");
        }

        #endregion

    }
}
