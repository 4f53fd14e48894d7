/*
 * Reads cash-register totals from "/api/totalizador", filtered by register, user, shift and date
 * range. The public Get formats the dates, and GetAll walks the pages through the private Get,
 * which adds "/page/{n}" to the path. GetWebService builds the query string, logs the request and
 * response, and classifies the reply by HTTP status and body code the same way the other
 * controllers do. getErrosFromData separately pulls an "erros" list out of a JSON body as text.
 */
using IntegracaoBriveVo.API.Controller;
using IntegracaoBriveVo.API.Models.BriveVo.API;
using IntegracaoBriveVo.API.Util;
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
    public class ControllerTotalizador
    {
        private ConfigModel mConfig;

        public ControllerTotalizador(ConfigModel config)
        {
            this.mConfig = config;
        }

        public Totalizador Get(long caixa_id, long usuario, string turno, DateTime? data_inicial, DateTime? data_final)
        {
            // Null or default dates become empty strings, so GetWebService leaves those filters
            // out of the query.
            return GetAll("/api/totalizador", caixa_id, usuario, turno, TratamentoData(data_inicial), TratamentoData(data_final));
        }

        private Totalizador Get(long page, string endPoint, long caixa_id, long usuario, string turno, string data_inicial, string data_final)
        {
            return GetWebService(endPoint + "/page/" + page.ToString(), caixa_id, usuario, turno, data_inicial, data_final);
        }

        public Totalizador GetAll(string endpoint, long caixa_id, long usuario, string turno, string data_inicial, string data_final)
        {
            long page = 1;
            long pageCount = 1;

            var data = new Totalizador();
            data.data = new TotalizadorData();

            while (page <= pageCount)
            {

                var response = Get(page, endpoint, caixa_id, usuario, turno, data_inicial, data_final);
                if (!response.valido)
                {
                    return response;
                }
                data.date_sync = response.date_sync;
                // Each page replaces data.data instead of adding to it, so the result holds the
                // last page's totals, while JSONResposta collects every page's body.
                data.data = response.data;
                data.valido = true;
                data.JSONResposta += response.JSONResposta;
                // meta is a collection here. When it is empty, pageCount keeps its earlier value;
                // on page 1 that is 1, so only one request is made.
                if (response.meta.Count() > 0)
                {
                    pageCount = response.meta.FirstOrDefault().page.count;
                }
                page++;
            }

            return data;
        }

        private Totalizador GetWebService(string endPoint, long caixa_id, long usuario, string turno, string data_inicial, string data_final)
        {
            var requisicao = new RequisicaoModel();


            // Every part starts with "&", and zero or negative ids are skipped. For example, user
            // 5, register 0 and shift "A" give "?&usuario=5&turno=a&agrupado=true".
            var filtro = "";
            if (usuario > 0)
            {
                filtro += string.Format("&usuario={0}", usuario);
            }
            if (caixa_id > 0)
            {
                // The register id is sent under the name caixa_funcoes_id.
                filtro += string.Format("&caixa_funcoes_id={0}", caixa_id);
            }

            if (!string.IsNullOrEmpty(turno))
            {
                filtro = $"{filtro}&turno={turno}";
            }

            if (!string.IsNullOrEmpty(data_inicial))
            {
                filtro = $"{filtro}&data_inicial={data_inicial}";
            }
            if (!string.IsNullOrEmpty(data_final))
            {
                filtro = $"{filtro}&data_final={data_final}";
            }

            filtro += "&agrupado=true";

            // The whole endpoint is lowercased, including the shift value and the date text.
            requisicao.EndPoint = $"{endPoint}?{filtro}".ToLower();

            // The request and its response body are both written through LogException.Main before
            // the reply is classified.
            LogException.Main(null, $"Requisição:\n{requisicao.Metodo.ToString()} - {requisicao.UrlBase}{requisicao.EndPoint}");
            var response = WebController.REQUISICAO(this.mConfig, requisicao, false, true);
            LogException.Main(null, $"Resposta:\n{response.RespJSON?.ToString()}");

            var respostaGeral = new RespostaGeneric();
            var retorno = new Totalizador();

            // A non-200 status returns invalid with the status, message and raw JSON. Code 1
            // deserializes the full Totalizador, and any other code returns invalid with empty
            // texts.
            if (response.CodigoHTTP != 200)
            {
                retorno.valido = false;
                retorno.human = $"Erro {response.CodigoHTTP.ToString()} - {response.Mensagem}";
                retorno.message = $"Erro {response.CodigoHTTP.ToString()} - {response.Mensagem} - {response.RespJSON?.ToString() }";
                retorno.JSONResposta = response.RespJSON?.ToString();
                return retorno;
            }

            respostaGeral = JSONController.ConverterParaObjeto(response.RespJSON.ToString(), respostaGeral) as RespostaGeneric;

            if (respostaGeral.code == 1)
            {
                retorno = JSONController.ConverterParaObjeto(response.RespJSON.ToString(), retorno) as Totalizador;
                retorno.valido = true;
                retorno.JSONResposta = response.RespJSON.ToString();
                return retorno;
            }
            else
            {
                retorno.valido = false;
                retorno.message = "";
                retorno.human = "";
                retorno.JSONResposta = response.RespJSON.ToString();
                return retorno;
            }
        }

        /// <summary>
        /// Finds the top-level "data" member and walks its properties. For the one named "erros",
        /// it joins the values as "erros: a; b" after trimming. Malformed JSON or a missing "data"
        /// member ends in the catch, which returns an empty string.
        /// </summary>
        private string getErrosFromData(string result)
        {
            string erros = string.Empty;
            try
            {
                var erroList = new List<string>();

                var obj = JObject.Parse(result);

                var values = obj.Children().FirstOrDefault(w => w.Path == "data").Values();
                foreach (JProperty item in values)
                {
                    var valueErro = new StringBuilder();
                    foreach (JToken valoresErro in item.Values())
                    {
                        valueErro.Append($"{valoresErro.ToString()}; ");
                    }

                    // Properties with other names, and an empty "erros" list, are skipped.
                    if (item.Name == "erros" && !string.IsNullOrEmpty(valueErro.ToString().TrimEnd(';').Trim()))
                    {
                        erroList.Add($"{item.Name}: {valueErro.ToString().TrimEnd(';').Trim()}");
                    }
                }

                foreach (var item in erroList)
                {
                    erros += item.ToString();
                }

                // Entries are joined with no separator, and then trailing semicolons and colons
                // are stripped.
                erros = erros.Trim().TrimEnd(';').Trim().TrimEnd(':').Trim();

                return erros;
            }
            catch (Exception)
            {
            }

            return erros;

        }

        /// <summary>
        /// Both null and default(DateTime) mean "no filter". Any other value becomes a four-digit
        /// year, then month and day, separated by hyphens.
        /// </summary>
        private string TratamentoData(DateTime? data)
        {
            if (!data.HasValue)
            {
                return string.Empty;
            }
            else if (data == new DateTime())
            {
                return string.Empty;
            }
            else
            {
                return $"{data?.ToString("yyyy-MM-dd")}";
            }
        }

    }
}
