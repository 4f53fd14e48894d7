/*
 * Submits an exchange order and reports the result as a RespostaTroca. Add hands the PedidoTroca
 * to AddWebService, which serializes it to JSON and posts it as the form field "troca" through
 * WebController. The reply is classified like the other order controllers do it: non-200 is a
 * technical error, and success needs code Sucesso and no "erros" under "data". Otherwise the
 * server's texts or the extracted errors come back. RespostaTroca and RespostaTrocaData mirror the
 * reply body, so a successful call returns the exchange, credit and debit ids.
 */
using IntegracaoBriveVo.API.Models.BriveVo.API;
using IntegracaoBriveVo.Controller;
using IntegracaoBriveVo.Models;
using IntegracaoBriveVo.Models.BriveVo;
using Newtonsoft.Json.Linq;
using RestSharp;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;

namespace IntegracaoBriveVo.API.Controller
{
    public class ControllerPedidoTroca
    {
        private ConfigModel mConfig;

        public ControllerPedidoTroca(ConfigModel config)
        {
            mConfig = config;
        }

        /// <summary>
        /// Virtual, so a subclass can replace how the exchange is sent.
        /// </summary>
        public virtual RespostaTroca Add(PedidoTroca modelo)
        {
            return AddWebService(modelo, "/api/vendas/troca", "troca");
        }
               

        private RespostaTroca AddWebService(PedidoTroca model, string endpoint, string parameterName)
        {
            RequisicaoModel oRequest = new RequisicaoModel();
            oRequest.Metodo = Method.POST;
            // The path has no trailing slash. The model travels in the form body, not in the URL.
            oRequest.EndPoint = endpoint.TrimEnd('/');

            string modeloJSON = JSONController.ConverterParaJSON(model, false, false);

            oRequest.FORMRequisicao = new System.Collections.Specialized.NameValueCollection();
            // The whole order is sent as one JSON string under the field name that Add passes in.
            oRequest.FORMRequisicao.Add(parameterName, modeloJSON);


            RespostaModel resp = WebController.REQUISICAO(mConfig, oRequest, false, true);
            RespostaTroca respFinal = new RespostaTroca();

            if (resp.CodigoHTTP != 200)
            {
                respFinal.code = (int)ECodeRetorno.ErroTecnico;
                respFinal.Valido = false;
                respFinal.human = "Erro " + resp.CodigoHTTP + " - " + resp.Mensagem;
                respFinal.message = "Erro " + resp.CodigoHTTP + " - " + resp.Mensagem + " - " + resp.RespJSON?.ToString();

                return respFinal;
            }

            // The reply is parsed into RespostaTroca rather than RespostaGeneric, so its data
            // section with the ids is kept.
            RespostaTroca respGeneric = (RespostaTroca)JSONController.ConverterParaObjeto(resp.RespJSON.ToString(), new RespostaTroca());
            string erros = getErrosFromData(resp.RespJSON.ToString());

            if (string.IsNullOrEmpty(erros))
            {
                if (respGeneric.code == (int)ECodeRetorno.Sucesso)
                {
                    // On success the parsed reply itself becomes the result, which is how
                    // troca_id, credito_id and debito_id reach the caller.
                    respFinal = respGeneric;
                    respFinal.Valido = true;
                    respFinal.human = "Cadastrado com Sucesso";

                    return respFinal;
                }
            }

            // Extracted errors take priority over the body's own message.
            if (!string.IsNullOrEmpty(erros))
                respGeneric.message = erros;

            if (respGeneric.code == (int)ECodeRetorno.ErroFraudeIdentificada)
            {
                respFinal.code = respGeneric.code;
                respFinal.human = respGeneric.human + ": ";
                respFinal.message = respGeneric.message;
                return respGeneric;
            }

            respFinal.Valido = false;
            respFinal.message = respGeneric.message;
            respFinal.human = respGeneric.human;

            return respFinal;
        }

        /// <summary>
        /// Returns "erros: " followed by the data's error values joined with "; ", so ["x","y"]
        /// gives "erros: x; y". It returns empty if data or erros is missing, if the list is empty,
        /// or if the parse fails.
        /// </summary>
        private string getErrosFromData(string result)
        {
            string erros = string.Empty;
            List<string> listaErros = new List<string>();

            try
            {
                JObject jObj = JObject.Parse(result); //parse jSon            
                //get specific keys
                IJEnumerable<JToken> dataObj = ((JToken)jObj).Children().Where(w => w.Path == "data").FirstOrDefault().Values();
                foreach (JProperty propChild in dataObj)
                {
                    StringBuilder sbListaerros = new StringBuilder();
                    foreach (var child in propChild.Values())
                        sbListaerros.Append(child.ToString() + "; ");

                    if (propChild.Name == "erros")
                    {
                        if (!string.IsNullOrEmpty(sbListaerros.ToString().TrimEnd(';').Trim()))
                            listaErros.Add(propChild.Name + ": " + sbListaerros.ToString().TrimEnd(';').Trim());
                    }
                }

                foreach (string erro in listaErros)
                    erros += erro.ToString();

                erros = erros.Trim().TrimEnd(';').Trim().TrimEnd(':').Trim();
                return erros;
            }
            catch (Exception) { }

            return erros;
        }       
    }

    /// <summary>
    /// Envelope of the exchange reply: code, message, human and data are filled from the JSON,
    /// while Valido is set by AddWebService.
    /// </summary>
    public class RespostaTroca
    {        
        public int code { get; set; }
        public string message { get; set; }
        public string human { get; set; }
        public RespostaTrocaData data { get; set; }
        public bool Valido { get; set; }
        public string RespJSON { get; set; }
    }

    public class RespostaTrocaData
    {
        public string status { get; set; }

        /// <summary>
        /// The same array that getErrosFromData reads. A non-empty list makes the call fail even
        /// when the code is Sucesso.
        /// </summary>
        public List<string> erros { get; set; }

        public string message { get; set; }

        /// <summary>
        /// The ids are held as strings, exactly as the reply gives them.
        /// </summary>
        public string troca_id { get; set; }

        public string credito_id { get; set; }

        public string debito_id { get; set; }
    }
}
