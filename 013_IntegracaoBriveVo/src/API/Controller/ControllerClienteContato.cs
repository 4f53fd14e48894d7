/*
 * Sends client contacts to the contact endpoint as a form field that holds the model's JSON: POST
 * to add, PUT with the id appended to edit. Both paths turn a non-200 status into an invalid
 * result. For API code 1 they read the new or updated id from the reply's data member. For code 8
 * they build a message from the validation details under data. Add also checks data for an "erros"
 * member through getErrosFromData, and a non-empty result blocks the success path.
 */
using IntegracaoBriveVo.Attributes;
using IntegracaoBriveVo.Models;
using IntegracaoBriveVo.Models.BriveVo;
using IntegracaoBriveVo.Models.BriveVo.API;
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Text;
using IntegracaoBriveVo.Controller;
using RestSharp;
using Newtonsoft.Json;
using System.Collections.Specialized;
using Newtonsoft.Json.Linq;

namespace IntegracaoBriveVo.API.Controller
{
    /// <summary>
    /// Stands alone rather than deriving from the generic base controller, so it builds its
    /// endpoints and parameter names itself.
    /// </summary>
    public class ControllerClienteContato
    {

        /// <summary>
        /// Configuration passed on every call to WebController.REQUISICAO.
        /// </summary>
        private ConfigModel mConfig;

        public static event AtualizacaoStatusEventHandler AtualizacaoStatusEvent = null;
        public delegate void AtualizacaoStatusEventHandler(double atual, int total);

        public ControllerClienteContato(ConfigModel config)
        {
            mConfig = config;
        }

        /// <summary>
        /// Adds a contact under the form field name "contato".
        /// </summary>
        public virtual IntegracaoBriveVo.Models.BriveVo.RespostaGeneric Add(IntegracaoBriveVo.Models.BriveVo.API.ClienteContato modelo)
        {

            return AddWebService(modelo, "/api/clientes/contato", "contato");

        }

        /// <summary>
        /// Posts the model JSON as one form field; a successful result has Valido and Adicionado
        /// set and carries the returned id in ChaveIDRetorno.
        /// </summary>
        private IntegracaoBriveVo.Models.BriveVo.RespostaGeneric AddWebService(IntegracaoBriveVo.Models.BriveVo.API.ClienteContato model, string endpoint, string parameterName)
        {
            RequisicaoModel request = new RequisicaoModel();
            request.Metodo = Method.POST;
            // A trailing slash is removed, so "/api/clientes/contato/" and "/api/clientes/contato"
            // give the same path.
            request.EndPoint = endpoint.TrimEnd('/');

            string jsonModel = JSONController.ConverterParaJSON(model, false, false);
            request.FORMRequisicao = new NameValueCollection();
            request.FORMRequisicao.Add(parameterName, jsonModel);
            RespostaModel resposta = WebController.REQUISICAO(mConfig, request);
            RespostaGeneric httpResult = new RespostaGeneric();

            // Transport or HTTP failure: code -1, and the response body is added to message when
            // there is one.
            if (resposta.CodigoHTTP != 200)
            {
                httpResult.code = -1;
                httpResult.Valido = false;
                httpResult.human = "Erro " + resposta.CodigoHTTP.ToString() + " - " + resposta.Mensagem;
                httpResult.message = "Erro " + resposta.CodigoHTTP.ToString() + " - " + resposta.Mensagem + " - " + resposta.RespJSON?.ToString();
                return httpResult;
            }

            // Retorno da API
            IntegracaoBriveVo.Models.BriveVo.RespostaGeneric retorno = (RespostaGeneric)JSONController.ConverterParaObjeto(resposta.RespJSON.ToString(), new RespostaGeneric());

            // Collected before the code check, because a reply with code 1 that still lists errors
            // must not count as a success.
            string messageAdd = getErrosFromData(resposta.RespJSON.ToString());

            // Success requires both an empty error text and code 1.
            if (string.IsNullOrEmpty(messageAdd))
            {
                // Verifica se validado
                if (retorno.code == 1)
                {
                    // The data member of a successful reply holds the created record's id.
                    var o = JObject.Parse(resposta.RespJSON.ToString());

                    //pega o id
                    var data = o.Children().Where(w => w.Path == "data").Values().FirstOrDefault();
                    // The data value must convert to long; the id is stored for the caller.
                    httpResult.ChaveIDRetorno = data.Value<long>();
                    httpResult.Valido = true;
                    httpResult.Adicionado = true;
                    httpResult.human = "Cadastrado com Sucesso";
                    return httpResult;
                }
            }

            // Error texts from data replace the API's own message for every remaining branch.
            if (!string.IsNullOrEmpty(messageAdd))
                retorno.message = messageAdd;
            // Erros no cadastro
            if (retorno.code == 8)
            {
                // API retornou erros de validações por cadastro
                httpResult.code = retorno.code;
                // Code 8 means validation errors; ": " is appended to human so the detail in
                // message can follow it.
                httpResult.human = retorno.human + ": ";
                httpResult.message = retorno.message;
                return httpResult;
            }

            // Retorna objeto atualizado
            httpResult.Valido = false;
            // Any other code ends up here with Valido false and the API's texts passed through.
            httpResult.message = retorno.message;
            httpResult.human = retorno.human;
            return httpResult;
        }

        /// <summary>
        /// Returns the values under the "erros" member of data, or an empty string. For data
        /// {"erros":["a","b"]} the result is "erros: a; b". Other members are ignored, and an empty
        /// erros list adds nothing.
        /// </summary>
        private string getErrosFromData(string result)
        {


            string resultRetorno = string.Empty;
            try
            {                
                List<string> data = new List<string>();
                var o = JObject.Parse(result);
                // When data is missing, it is null and the loop below throws; the catch then
                // returns an empty string, as it does for JSON that does not parse.
                var data_children = o.Children().Where(w => w.Path == "data").Values().FirstOrDefault();

                // When data is a plain value, such as the numeric id of a success reply, there are
                // no properties to walk, so the result stays empty.
                foreach (JProperty item in data_children)
                {
                    StringBuilder values_children = new StringBuilder();
                    foreach (JToken itemProperty in item.Values())
                        values_children.Append(itemProperty.ToString() + "; ");
                    if (item.Name == "erros")
                        if(!string.IsNullOrEmpty(values_children.ToString().TrimEnd(';').Trim()))
                            data.Add(item.Name + ": " + values_children.ToString().TrimEnd(';').Trim());
                }

                foreach (string itemChildren in data)
                    resultRetorno += itemChildren.ToString();

                // Strips the trailing "; " left by the value loop, and a bare trailing colon.
                resultRetorno = resultRetorno.Trim().TrimEnd(';').Trim().TrimEnd(':').Trim();
                    return resultRetorno;
            }
            catch (Exception)
            {
            }

            return resultRetorno;
        }
        /// <summary>
        /// Updates the contact with the given id, again under the form field "contato".
        /// </summary>
        public virtual IntegracaoBriveVo.Models.BriveVo.RespostaGeneric Edit(IntegracaoBriveVo.Models.BriveVo.API.ClienteContato modelo, long id)
        {

            return EditWebService(modelo, id, "/api/clientes/contato", "contato");

        }

        /// <summary>
        /// Sends the model JSON by PUT to the endpoint with the id appended; on code 1 the result
        /// has Valido and Atualizado set.
        /// </summary>
        private IntegracaoBriveVo.Models.BriveVo.RespostaGeneric EditWebService(IntegracaoBriveVo.Models.BriveVo.API.ClienteContato model, long id, string endpoint, string parameterName)
        {
            RequisicaoModel request = new RequisicaoModel();
            request.Metodo = Method.PUT;
            // For example, id 15 gives "/api/clientes/contato/15".
            request.EndPoint = endpoint.TrimEnd('/') + "/" + id.ToString();
            string jsonModel = JSONController.ConverterParaJSON(model, false, false);
            // The request JSON and the raw response are written to the console for every edit.
            Console.WriteLine("EDIT REQUISIÇÃO");
            Console.WriteLine(jsonModel);
            request.FORMRequisicao = new NameValueCollection();
            request.FORMRequisicao.Add(parameterName, jsonModel);
            RespostaModel resposta = WebController.REQUISICAO(mConfig, request);
            Console.WriteLine("EDIT RESPOSTA");
            Console.WriteLine(resposta.RespJSON?.ToString());
            RespostaGeneric httpResult = new RespostaGeneric();

            // Unlike AddWebService, this branch leaves code untouched and sets only Valido and the
            // texts.
            if (resposta.CodigoHTTP != 200)
            {
                httpResult.Valido = false;
                httpResult.human = "Erro " + resposta.CodigoHTTP.ToString() + " - " + resposta.Mensagem;
                httpResult.message = "Erro " + resposta.CodigoHTTP.ToString() + " - " + resposta.Mensagem + " - " + resposta.RespJSON?.ToString();
                return httpResult;
            }

            // Retorno da API
            IntegracaoBriveVo.Models.BriveVo.RespostaGeneric retorno = (RespostaGeneric)JSONController.ConverterParaObjeto(resposta.RespJSON.ToString(), new RespostaGeneric());

            // Verifica se validado
            if (retorno.code == 1)
            {
                // As in AddWebService, data holds the id on success and must convert to long.
                var o = JObject.Parse(resposta.RespJSON.ToString());

                //pega o id
                var data = o.Children().Where(w => w.Path == "data").Values().FirstOrDefault();
                httpResult.ChaveIDRetorno = data.Value<long>();
                httpResult.Valido = true;
                httpResult.Atualizado = true;
                httpResult.human = "Atualizado com Sucesso";
                return httpResult;
            }
            else if (retorno.code == 8)
            {
                // API retornou erros de validações por cadastro
                httpResult.code = retorno.code;
                // Unlike AddWebService, this branch lists every member of data, not only "erros".
                httpResult.human = retorno.human + ": ";
                httpResult.message = retorno.message;
                
                // Each data member becomes "name: v1; v2; " and is appended to message with no
                // separator. A message "M" with data {"nome":["x"]} ends as "Mnome: x".
                List<string> data = new List<string>();
                var o = JObject.Parse(resposta.RespJSON.ToString());
                var data_children = o.Children().Where(w => w.Path == "data").Values().FirstOrDefault();

                foreach (JProperty item in data_children)
                {
                    StringBuilder values_children = new StringBuilder();
                    foreach (JToken itemProperty in item.Values())
                        values_children.Append(itemProperty.ToString() + "; ");
                    data.Add(item.Name + ": " + values_children.ToString());
                }

                foreach (string item in data)
                    httpResult.message += item.ToString();

                // Removes the trailing "; " and any trailing colon left by the last member.
                httpResult.message = httpResult.message.Trim().TrimEnd(';').Trim().TrimEnd(':').Trim();
                return httpResult;
            }

            // Retorna objeto atualizado
            httpResult.Valido = false;
            // Other codes are returned with Valido false and the API's texts unchanged.
            httpResult.message = retorno.message;
            httpResult.human = retorno.human;
            return httpResult;
        }
    }
}
