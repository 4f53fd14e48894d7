/*
 * Handles sales orders against the server. ControllerPedidoVenda reuses the generic ControllerBase
 * for the filter endpoint, and its Add and Edit overrides only tag the form field name "venda".
 * ControllerPedidoVendaInsert posts a new sale on its own. It serializes the model, sends it as
 * form field "venda" and records the request and response text. It then classifies the reply like
 * the other order controllers and also reads the new venda_id on success.
 */
using IntegracaoBriveVo.API.Models.BriveVo.API;
using IntegracaoBriveVo.Attributes;
using IntegracaoBriveVo.Controller;
using IntegracaoBriveVo.Models;
using IntegracaoBriveVo.Models.BriveVo;
using IntegracaoBriveVo.Models.BriveVo.API;
using Newtonsoft.Json.Linq;
using RestSharp;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;

namespace IntegracaoBriveVo.API.Controller
{
    /// <summary>
    /// The four generic arguments name the types for reading and writing a sale and its data. Here
    /// the same two types serve both directions.
    /// </summary>
    [EndPointAPI(Address = "/api/vendas/filtro")]
    public class ControllerPedidoVenda : ControllerBase<PedidoVendas, PedidoVendas, PedidoVendasData, PedidoVendasData>
    {
        public ControllerPedidoVenda(ConfigModel config) : base(config) { }

        /// <summary>
        /// Forwards unchanged; the override exists only to carry the ParameterAPI attribute naming
        /// the field "venda".
        /// </summary>
        [ParameterAPI(Name = "venda")]
        public override RespostaGeneric Add(PedidoVendas model)
        {
            return base.Add(model);
        }

        [ParameterAPI(Name = "venda")]
        public override RespostaGeneric Edit(PedidoVendas model, long? id)
        {
            return base.Edit(model,id);
        }
    }   

    public class ControllerPedidoVendaInsert
    {
        private ConfigModel mConfig;

        public ControllerPedidoVendaInsert(ConfigModel config)
        {
            mConfig = config;
        }     

        /// <summary>
        /// Virtual, so a subclass can change how the sale is submitted.
        /// </summary>
        public virtual RespostaGeneric Add(PedidoVendasInsert modelo)
        {
            return AddWebService(modelo, "/api/vendas/vendas", "venda");
        }

        private RespostaGeneric AddWebService(PedidoVendasInsert model, string endpoint, string parameterName)
        {
            RequisicaoModel oRequest = new RequisicaoModel();
            oRequest.Metodo = Method.POST;
            oRequest.EndPoint = endpoint.TrimEnd('/');

            string modeloJSON = JSONController.ConverterParaJSON(model, false, false);


            oRequest.FORMRequisicao = new System.Collections.Specialized.NameValueCollection();
            oRequest.FORMRequisicao.Add(parameterName, modeloJSON);


            RespostaModel resp = WebController.REQUISICAO(mConfig, oRequest, false, true);
            RespostaGeneric respFinal = new RespostaGeneric();
            // Set before the status check, so every outcome, including HTTP errors, carries the
            // raw reply and a trace of what was sent, such as "url: /api/vendas/vendas,
            // parameterName:venda, body: {...}".
            respFinal.RespJSON = resp.RespJSON?.ToString();
            respFinal.ReqJSON = "url: " + endpoint + ", parameterName:" + parameterName + ", body: " + modeloJSON;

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

            if (string.IsNullOrEmpty(erros))
            {
                if (respGeneric.code == (int)ECodeRetorno.Sucesso)
                {
                    JObject respObj = Newtonsoft.Json.Linq.JObject.Parse(resp.RespJSON.ToString());
                    // Yields the value of the "data" property, so Values("venda_id") below reads
                    // data.venda_id.
                    IEnumerable<JToken> dataFilter = ((JToken)respObj).Children().Where(w => w.Path == "data").Values();
                    // A missing venda_id or a non-numeric value throws and is ignored, which
                    // leaves ChaveIDRetorno unset while the sale still counts as added. A value of
                    // {"venda_id": 57} gives 57.
                    try
                    {
                        respFinal.ChaveIDRetorno = Int64.Parse(dataFilter.Values("venda_id").FirstOrDefault().ToString());
                    }
                    catch (Exception) { }

                    respFinal.Valido = true;
                    respFinal.Adicionado = true;
                    respFinal.human = "Cadastrado com Sucesso";

                    return respFinal;
                }
            }

            // Extracted errors replace the server's message before either failing branch copies
            // it.
            if (!string.IsNullOrEmpty(erros))
                respGeneric.message = erros;

            // The fraud code is passed through to the caller, with a ": " suffix added to human.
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
        /// Returns "erros: ..." built from data.erros, so ["x"] gives "erros: x". It returns empty
        /// when there is no data object or no non-empty erros entry, or when the body can't be read
        /// in this shape.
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

        public delegate void AtualizacaoStatusEventHandler(double atual, int total);
        public static event AtualizacaoStatusEventHandler AtualizacaoStatusEvent;
    }
}
