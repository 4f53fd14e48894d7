/*
 * Asks the server to unlock a sale by its guid and reports the outcome as a RespostaGeneric.
 * Desbloquear builds the path, and AddWebService sends a POST with no body through WebController
 * and prints the raw reply to the console. A non-200 status becomes a technical error. A 200 reply
 * counts as success only when getErrosFromData finds no "erros" under "data" and the body's code
 * is Sucesso. Any other reply carries the server's texts back, and a fraud code is passed through.
 */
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
    public class ControllerPedidoPreVendaDesbloquear
    {
        private ConfigModel mConfig;

        public ControllerPedidoPreVendaDesbloquear(ConfigModel config)
        {
            mConfig = config;
        }

        public RespostaGeneric Desbloquear(string guid)
        {
            // For guid G the path is /api/vendas/desbloquear/G. AddWebService trims any trailing
            // slash from the base before appending the guid.
            return AddWebService(guid, "/api/vendas/desbloquear");
        }
               

        private RespostaGeneric AddWebService(string guid, string endpoint)
        {            
            RequisicaoModel oRequest = new RequisicaoModel();           

            oRequest.Metodo = Method.POST;
            oRequest.EndPoint = endpoint.TrimEnd('/') + "/" + guid;


            RespostaModel resp = WebController.REQUISICAO(mConfig, oRequest, false, true);

            Console.WriteLine("ADD RESPOSTA:");
            Console.WriteLine(resp.RespJSON?.ToString());

            RespostaGeneric respFinal = new RespostaGeneric(); ;

            // Non-200 replies never reach JSON parsing, so RespJSON may be null here. The message
            // includes the body text only when one is present.
            if (resp.CodigoHTTP != 200)
            {
                respFinal.code = (int)ECodeRetorno.ErroTecnico;
                respFinal.Valido = false;
                respFinal.human = "Erro " + resp.CodigoHTTP + " - " + resp.Mensagem;
                respFinal.message = "Erro " + resp.CodigoHTTP + " - " + resp.Mensagem + " - " + resp.RespJSON?.ToString();

                return respFinal;
            }

            RespostaGeneric respGeneric = (RespostaGeneric)JSONController.ConverterParaObjeto(resp.RespJSON.ToString(), new RespostaGeneric());
            string erros = getErrosFromData(resp.RespJSON.ToString());

            // Both conditions must hold: a body with code Sucesso still fails if its data holds a
            // non-empty error list.
            if (string.IsNullOrEmpty(erros))
            {
                if (respGeneric.code == (int)ECodeRetorno.Sucesso)
                {
                    JObject respObj = JObject.Parse(resp.RespJSON.ToString());
                    IEnumerable<JToken> dataFilter = ((JToken)respObj).Children().Where(w => w.Path == "data");

                    respFinal.Valido = true;
                    respFinal.Adicionado = true;
                    respFinal.human = "Cadastrado com Sucesso";

                    return respFinal;
                }
            }

            // Extracted errors replace the server's message, so they reach the caller in both
            // failing branches below.
            if (!string.IsNullOrEmpty(erros))
                respGeneric.message = erros;

            // For the fraud code the code itself is copied into the result so callers can tell it
            // apart, and human gets a ": " suffix.
            if (respGeneric.code == (int)ECodeRetorno.ErroFraudeIdentificada)
            {
                respFinal.code = respGeneric.code;
                respFinal.human = respGeneric.human + ": ";
                respFinal.message = respGeneric.message;
                return respFinal;
            }

            respFinal.Valido = false;
            respFinal.message = respGeneric.message;
            respFinal.human = respGeneric.human;

            return respFinal;
        }

        /// <summary>
        /// Collects the "erros" entry of the body's data object into one string. It returns empty
        /// when there is no such entry or the JSON doesn't have that shape, because parse and cast
        /// exceptions are swallowed. Example: data {"erros":["a","b"]} builds "a; b; ", then
        /// "erros: a; b;", and the final trims give "erros: a; b".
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
                        // An empty error array produces no entry, so {"erros":[]} counts as no
                        // errors.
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
}
