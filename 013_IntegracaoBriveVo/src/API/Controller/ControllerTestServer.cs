using IntegracaoBriveVo.API.Models.BriveVo.API;
using IntegracaoBriveVo.Controller;
using IntegracaoBriveVo.Models;
using IntegracaoBriveVo.Models.BriveVo;

namespace IntegracaoBriveVo.API.Controller
{
    /// <summary>
    /// Reachability check: valido is true only when the server answers HTTP 200 with code == 1 in
    /// the body.
    /// </summary>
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
            var obj = new RespostaGeneric();
            var obj2 = new ModeloBase<object>();

            if (response.CodigoHTTP != 200)
            {
                obj2.valido = false;
                obj2.human = $"Erro {response.CodigoHTTP.ToString()} - {response.Mensagem}";
                obj2.message = $"Erro {response.CodigoHTTP.ToString()} - {response.Mensagem} - {response.RespJSON?.ToString() }";
                obj2.JSONResposta = response.RespJSON?.ToString();
                return obj2;
            }

            // Only code is read from the reply; the returned model carries no data, just the raw
            // JSON.
            obj = JSONController.ConverterParaObjeto(response.RespJSON.ToString(), obj) as RespostaGeneric;

            if (obj.code == 1)
            {
                obj2.valido = true;
                obj2.JSONResposta = response.RespJSON.ToString();
                return obj2;
            }
            else
            {
                obj2.valido = false;
                obj2.message = "";
                obj2.human = "";
                obj2.JSONResposta = response.RespJSON.ToString();
                return obj2;
            }

        }
    }
}
