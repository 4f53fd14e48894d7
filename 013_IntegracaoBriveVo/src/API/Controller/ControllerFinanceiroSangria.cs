/*
 * Posts a FinanceiroLancamentoData entry to /api/financeiros/lancamento/sangria as JSON in the
 * form field "lancamento", through WebController.REQUISICAO with the ConfigModel given to the
 * constructor. A non-200 status gives code -1. Otherwise text found under data.erros overrides the
 * body's code. Code 1 with no such text is success, code 8 copies the server's human text and
 * message, and any other code is a failure.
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
    public class ControllerFinanceiroSangria
    {
        #region Variáveis e Eventos

        public delegate void AtualizacaoStatusEventHandler(double atual, int total);
        public static event AtualizacaoStatusEventHandler AtualizacaoStatusEvent;

        private ConfigModel mConfig;

        #endregion

        #region Construtores

        public ControllerFinanceiroSangria(ConfigModel config)
        {
            mConfig = config;
        }

        #endregion

        #region Métodos Públicos

        public virtual RespostaGeneric Add(FinanceiroLancamentoData modelo)
        {
            // The endpoint is trimmed of a trailing '/' before the request is built. The result
            // reports Valido and Adicionado on success.
            return AddWebService(modelo, "/api/financeiros/lancamento/sangria", "lancamento");
        }

        #endregion

        #region Metodos Privados

        private RespostaGeneric AddWebService(FinanceiroLancamentoData model, string endpoint, string parameterName)
        {
            var reqModel = new RequisicaoModel();
            reqModel.Metodo = Method.POST;
            reqModel.EndPoint = endpoint.TrimEnd('/');
            var json = JSONController.ConverterParaJSON<FinanceiroLancamentoData>(model, false, false);
            reqModel.FORMRequisicao = new System.Collections.Specialized.NameValueCollection();
            reqModel.FORMRequisicao.Add(parameterName, json);
            var resposta = WebController.REQUISICAO(mConfig, reqModel);

            RespostaGeneric retorno = new RespostaGeneric();

            // Non-200 returns before the body is parsed, and RespJSON may be null here, hence ?.
            // in the message.
            if (resposta.CodigoHTTP != 200)
            {
                retorno.code = -1;
                retorno.Valido = false;
                retorno.human = "Erro " + resposta.CodigoHTTP.ToString() + " - " + resposta.Mensagem;
                retorno.message = "Erro " + resposta.CodigoHTTP.ToString() + " - " + resposta.Mensagem + " - " + resposta.RespJSON?.ToString();
                return retorno;
            }

            var ret = (RespostaGeneric)JSONController.ConverterParaObjeto(resposta.RespJSON.ToString(), new RespostaGeneric());

            // Error text is read before the code is checked. If any is found, even a code 1
            // response goes to the failure branches with that text as the message.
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
                    return retorno;
                }
            }

            if (!String.IsNullOrEmpty(erros))
                ret.message = erros;

            // Code 8 has ": " appended to human and leaves Valido unset. The last branch sets
            // Valido to false.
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

        private string getErrosFromData(string result)
        {
            string erros = string.Empty;
            try
            {
                List<string> lista = new List<string>();
                JObject jo = JObject.Parse(result);
                // Only a property named "erros" inside the top-level "data" object is collected.
                // Any exception while parsing, such as no "data" or a non-object data value, gives
                // an empty string, which the caller reads as no errors.
                IEnumerable<JToken> list = jo.Children().Where(w => w.Path == "data").FirstOrDefault().Values();
                foreach (JProperty child in list)
                {
                    StringBuilder sb = new StringBuilder();
                    foreach (JToken ch in child.Values())
                        sb.Append(ch.ToString() + "; ");
                    if (child.Name == "erros")
                    {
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

        #endregion
    }
}
