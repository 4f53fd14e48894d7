/*
 * Posts an XML string as the form field xml to /api/nfenfce/inutilizacao/salvar and reports the
 * outcome as a RespostaGeneric. Add fixes the path and the field name. AddWebService sends the
 * form, prints the raw reply to the console, and sorts the result by HTTP status, by any error
 * list found under data, and by the reply's code. getErrosFromData flattens that error list into
 * one line of text.
 */
using IntegracaoBriveVo.Controller;
using IntegracaoBriveVo.Models;
using IntegracaoBriveVo.Models.BriveVo;
using IntegracaoBriveVo.Util;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using RestSharp;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;

namespace IntegracaoBriveVo.API.Controller
{
    public class ControllerNFInutilizacao
    {
        private ConfigModel mConfig;

        public ControllerNFInutilizacao(ConfigModel config)
        {
            this.mConfig = config;
        }

        public virtual RespostaGeneric Add(string modelo)
        {
            return AddWebService(modelo, "/api/nfenfce/inutilizacao/salvar", "xml");
        }

        private RespostaGeneric AddWebService(string model, string endpoint, string parameterName)
        {
            RequisicaoModel requisicao = new RequisicaoModel();

            requisicao.Metodo = Method.POST;
            // Trailing slashes are stripped, so a path ending in /salvar/ and one ending in
            // /salvar give the same request.
            requisicao.EndPoint = endpoint.TrimEnd('/');
            requisicao.FORMRequisicao = new System.Collections.Specialized.NameValueCollection();
            requisicao.FORMRequisicao.Add(parameterName, model);

            RespostaModel resposta = WebController.REQUISICAO(this.mConfig, requisicao, false, true);
            System.Console.WriteLine(resposta.RespJSON?.ToString());
            RespostaGeneric retorno = new RespostaGeneric();

            if (resposta.CodigoHTTP != 200)
            {
                // Code -1 marks an HTTP-level failure, keeping it apart from the codes read out of
                // a reply body.
                retorno.code = -1;
                retorno.Valido = false;
                retorno.human = "Erro " + resposta.CodigoHTTP.ToString() + " - " + resposta.Mensagem;
                retorno.message = "Erro " + resposta.CodigoHTTP.ToString() + " - " + resposta.Mensagem + " - " + resposta.RespJSON?.ToString();

                return retorno;
            }
            else
            {
                RespostaGeneric res = (RespostaGeneric)JSONController.ConverterParaObjeto(resposta.RespJSON.ToString(), new RespostaGeneric());
                var resultErros = getErrosFromData(resposta.RespJSON.ToString());

                // Success needs both an empty error list and code 1; a code 1 reply that still
                // lists errors drops to the failure handling below.
                if (string.IsNullOrEmpty(resultErros))
                    if (res.code == 1)
                    {
                        var jObject = JObject.Parse(resposta.RespJSON.ToString());
                        var resultData = ((JToken)jObject).Children().Where(w => w.Path == "data").Values();
                        retorno.Valido = true;
                        retorno.Adicionado = true;
                        retorno.human = "Cadastrado com Sucesso";

                        return retorno;
                    }

                // Found errors replace the server's message, so the caller sees the error list
                // instead.
                if (!string.IsNullOrEmpty(resultErros))
                    res.message = resultErros;

                // Code 8 copies the code and appends ': ' to human, and unlike the fallback below
                // it leaves Valido untouched.
                if (res.code == 8)
                {
                    retorno.code = res.code;
                    retorno.human = res.human + ": ";
                    retorno.message = res.message;
                    return retorno;
                }

                retorno.Valido = false;
                retorno.message = res.message;
                retorno.human = res.human;
                return retorno;
            }
        }

        /// <summary>
        /// Collects the values under data.erros into one string, or returns an empty string when
        /// there are none. Example: data {"erros":["A","B"]} builds 'A; B; ', the inner trims give
        /// 'erros: A; B;', and the final trims give 'erros: A; B'.
        /// </summary>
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

                    // Every property under data is walked, but only the one named erros is kept.
                    if (item.Name == "erros")
                    {
                        if (!string.IsNullOrEmpty(errosAux.ToString().TrimEnd(';').Trim()))
                            res.Add(item.Name + ": " + errosAux.ToString().TrimEnd(';').Trim());
                    }
                }

                foreach (var item in res)
                    erros += item.ToString();

                erros = erros.Trim().TrimEnd(';').Trim().TrimEnd(':').Trim();

                return erros;
            }
            catch (Exception)
            {

            }
            // A parse or cast failure lands here with erros still empty, so a body that cannot be
            // read this way counts as having no errors.
            return erros;
        }
    }
}
