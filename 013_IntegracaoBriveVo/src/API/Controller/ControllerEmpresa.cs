/*
 * Reads company records from the API. The Get overloads, GetByID and GetAll only build a path
 * under "/api/empresa". Each then calls GetWebService, which sends the request through
 * WebController and checks the HTTP status and API code before deserializing the reply into
 * Empresa.
 */
using IntegracaoBriveVo.API.Models.BriveVo.API;
using IntegracaoBriveVo.Attributes;
using IntegracaoBriveVo.Controller;
using IntegracaoBriveVo.Models;
using IntegracaoBriveVo.Models.BriveVo;
using RestSharp;
using System.Net;

namespace IntegracaoBriveVo.API.Controller
{
    /// <summary>
    /// The attribute's address matches the paths written by hand in the methods below.
    /// </summary>
    [EndPointAPI(Address = "/api/empresa")]
    public class ControllerEmpresa
    {
        private ConfigModel mConfig;        

        public ControllerEmpresa(ConfigModel config)
        {
            mConfig = config;
        }

        /// <summary>
        /// Reads the endpoint with no page or id.
        /// </summary>
        public Models.BriveVo.API.Empresa Get()
        {
            return GetWebService("/api/empresa");
        }

        // Pages
        public Models.BriveVo.API.Empresa Get(long page)
        {
            // For example, page 3 gives "/api/empresa/page/3".
            return GetWebService("/api/empresa/page/" + page.ToString());

        }
        
        /// <summary>
        /// For example, id 7 gives "/api/empresa/id/7".
        /// </summary>
        public Models.BriveVo.API.Empresa GetByID(long id)
        {
            return GetWebService("/api/empresa/id/" + id.ToString());           
        }

        /// <summary>
        /// Issues the same single request as Get, with no loop over pages.
        /// </summary>
        public Models.BriveVo.API.Empresa GetAll()
        {
            return Get();
        }

        /// <summary>
        /// Returns an Empty object whose valido flag marks success; failures keep the raw JSON in
        /// JSONResposta when there is any.
        /// </summary>
        private Models.BriveVo.API.Empresa GetWebService(string endPoint)
        {
            RequisicaoModel request = new RequisicaoModel();
            request.EndPoint = endPoint;
            RespostaModel resposta = WebController.REQUISICAO(mConfig, request);
            RespostaGeneric httpResult = new RespostaGeneric();
            Models.BriveVo.API.Empresa objeto = new Models.BriveVo.API.Empresa();

            // A non-200 status is turned into an invalid object with the status and message;
            // RespJSON may be null, hence the null-conditional calls.
            if (resposta.CodigoHTTP != 200)
            {
                objeto.valido = false;
                objeto.human = "Erro " + resposta.CodigoHTTP.ToString() + " - " + resposta.Mensagem;
                objeto.message = "Erro " + resposta.CodigoHTTP.ToString() + " - " + resposta.Mensagem + " - " + resposta.RespJSON?.ToString();
                objeto.JSONResposta = resposta.RespJSON?.ToString();
                return objeto;
            }

            // Parsed as RespostaGeneric only to read code; on code 1 the same JSON is deserialized
            // again into Empresa.
            httpResult = (RespostaGeneric)JSONController.ConverterParaObjeto(resposta.RespJSON.ToString(), httpResult);

            // Verifica se validado
            if (httpResult.code == 1)
            {
                // Deserializa e converte para objeto 
                objeto = (Models.BriveVo.API.Empresa) JSONController.ConverterParaObjeto(resposta.RespJSON.ToString(), objeto);

                // Atualiza status no objeto
                objeto.valido = true;
                objeto.JSONResposta = resposta.RespJSON.ToString();
                return objeto;
            }
            else
            {
                // Retorna objeto atualizado
                objeto.valido = false;
                // Other API codes give an invalid object with empty texts and only the raw JSON.
                objeto.message = "";
                objeto.human = "";
                objeto.JSONResposta = resposta.RespJSON.ToString();
                return objeto;
            }
        }

    }
}
