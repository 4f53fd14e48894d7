/*
 * Probes the remote API by calling "/api/testserver" once with the stored ConfigModel. Get
 * delegates to GetWebService, which turns the HTTP status and the body's code field into a
 * ModeloBase<object> whose valido flag holds the outcome.
 */
using IntegracaoBriveVo.API.Models.BriveVo.API;
using IntegracaoBriveVo.Controller;
using IntegracaoBriveVo.Models;
using IntegracaoBriveVo.Models.BriveVo;

namespace IntegracaoBriveVo.API.Controller
{
    public class ControllerTestServer
    {
        private ConfigModel mConfig;

        public ControllerTestServer(ConfigModel config)
        {
            this.mConfig = config;
        }

        public ModeloBase<object> Get()
        {
            return GetWebService("/api/testserver");
        }

        private ModeloBase<object> GetWebService(string endPoint)
        {
            var requisicao = new RequisicaoModel();

            requisicao.EndPoint = endPoint;

            var response = WebController.REQUISICAO(this.mConfig, requisicao, false, true);
            var respostaGeral = new RespostaGeneric();
            var retorno = new ModeloBase<object>();

            // A non-200 status is reported with the status and message. message also carries the
            // raw JSON, read null-tolerantly here.
            if (response.CodigoHTTP != 200)
            {
                retorno.valido = false;
                retorno.human = $"Erro {response.CodigoHTTP.ToString()} - {response.Mensagem}";
                retorno.message = $"Erro {response.CodigoHTTP.ToString()} - {response.Mensagem} - {response.RespJSON?.ToString() }";
                retorno.JSONResposta = response.RespJSON?.ToString();
                return retorno;
            }

            // The reply is only checked for its code. Nothing else is deserialized, so the result
            // holds no data beyond the flags and raw text.
            respostaGeral = JSONController.ConverterParaObjeto(response.RespJSON.ToString(), respostaGeral) as RespostaGeneric;

            // Code 1 means the server is reachable and answered correctly. Any other code gives
            // valido false with empty message and human.
            if (respostaGeral.code == 1)
            {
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
    }
}
