/*
 * Wraps the client endpoint on the generic base controller and adds a paged download of clients
 * changed since a timestamp. GetAllByTimeStamp calls GetByTimeStamp once per page. GetByTimeStamp
 * builds the path, sends it through WebController and deserializes the reply. Pages are merged
 * into one result, the loop stops at the first failed page, and AtualizacaoStatusEvent reports
 * progress after each page.
 */
using IntegracaoBriveVo.Attributes;
using IntegracaoBriveVo.Controller;
using IntegracaoBriveVo.Models;
using IntegracaoBriveVo.Models.BriveVo;
using IntegracaoBriveVo.Models.BriveVo.API;
using RestSharp;
using System.Collections.Generic;
using System.Net;


namespace IntegracaoBriveVo.API.Controller
{
    [EndPointAPI(Address = "/api/clientes/clientes")]
    public class ControllerCliente : ControllerBase<ClientesClientes, ClienteClientesInfo, ClientesClientesData, ClientesClientesData>
    {
        /// <summary>
        /// Kept so that GetByTimeStamp can pass the configuration to WebController.REQUISICAO when
        /// it builds its own request.
        /// </summary>
        private ConfigModel config;
        public ControllerCliente(ConfigModel config) : base(config)
        {
            this.config = config;
        }

        [ParameterAPI(Name = "cliente")]
        public override IntegracaoBriveVo.Models.BriveVo.RespostaGeneric Add(ClienteClientesInfo model)
        {
            return base.Add(model);
        }

        [ParameterAPI(Name = "cliente")]
        public override IntegracaoBriveVo.Models.BriveVo.RespostaGeneric Edit(ClienteClientesInfo model, long? id)
        {
            return base.Edit(model, id);
        }


        /// <summary>
        /// Fetches one page of the sync listing; the result's valido flag tells callers whether the
        /// data can be used.
        /// </summary>
        public ClientesClientes GetByTimeStamp(long page, string timestamp)
        {
            RequisicaoModel req = new RequisicaoModel();            
            // For example, timestamp "T" and page 2 give
            // "api/clientes/clientes/ultima_sincronizacao/T/page/2".
            req.EndPoint = string.Format("api/clientes/clientes/ultima_sincronizacao/{0}/page/{1}", timestamp, page);
            RespostaModel resposta = WebController.REQUISICAO(config, req);
            RespostaGeneric objRetorno = new RespostaGeneric();
            ClientesClientes output = new ClientesClientes();
            // A non-200 status becomes an invalid result that carries the status and message;
            // RespJSON may be null here, hence the null-conditional calls.
            if (resposta.CodigoHTTP != 200)
            {
                output.valido = false;
                output.human = "Erro " + resposta.CodigoHTTP.ToString() + " - " + resposta.Mensagem;
                output.message = "Erro " + resposta.CodigoHTTP.ToString() + " - " + resposta.Mensagem + " - " + resposta.RespJSON?.ToString();
                output.JSONResposta = resposta.RespJSON?.ToString();
                return output;
            }

            // The reply is first read as RespostaGeneric only to check its code; code 1 means
            // success, and the same JSON is then deserialized again into ClientesClientes.
            objRetorno = (RespostaGeneric)JSONController.ConverterParaObjeto(resposta.RespJSON.ToString(), objRetorno);

            // Verifica se validado
            if (objRetorno.code == 1)
            {
                // Deserializa e converte para objeto 
                output = (ClientesClientes)JSONController.ConverterParaObjeto(resposta.RespJSON.ToString(), output);

                // Atualiza status no objeto
                output.valido = true;
                output.JSONResposta = resposta.RespJSON.ToString();

                return output;
            }
            else
            {
                // Retorna objeto atualizado
                output.valido = false;
                // For any other code the result is invalid with empty texts, but the raw JSON is
                // kept for inspection.
                output.message = "";
                output.human = "";
                output.JSONResposta = resposta.RespJSON.ToString();
                return output;
            }
        }

        /// <summary>
        /// Merges every page into one ClientesClientes, whose data list starts empty so that
        /// AddRange always has a target.
        /// </summary>
        public ClientesClientes GetAllByTimeStamp(string timestamp)
        {
            long current = 1;
            long max = 1;
            ClientesClientes clienteClientes = new ClientesClientes();
            clienteClientes.data = new List<ClientesClientesData>();
            // max starts at 1 so the first page is always fetched; afterwards it holds the
            // server's page count. With a count of 3, pages 1 to 3 are read; with a count of 0,
            // the loop ends after page 1.
            while (current <= max)
            {
                ClientesClientes clientesBase = GetByTimeStamp(current, timestamp);
                if (!clientesBase.valido)
                {
                    return clientesBase;
                }
                clienteClientes.date_sync = clientesBase.date_sync;
                clienteClientes.data.AddRange(clientesBase.data);
                clienteClientes.valido = true;
                // The raw JSON of every page is concatenated, not replaced.
                clienteClientes.JSONResposta += clientesBase.JSONResposta;
                max = clientesBase.meta.page.count;
                // A page count of 0 is reported as a total of 1, so listeners never receive a zero
                // total.
                AtualizacaoStatusEvent?.Invoke(current, max == 0 ? 1 : max);
                current++;
            }
            return clienteClientes;
        }

        /// <summary>
        /// Raised once per fetched page by GetAllByTimeStamp; it is null when no one has
        /// subscribed.
        /// </summary>
        public event AtualizacaoStatusEventHandler AtualizacaoStatusEvent;
    }
}
