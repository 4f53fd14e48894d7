/*
 * Signs a user in by posting an email and password as form fields and turning the reply into a
 * Login object. Logar passes the path to GetWebService. GetWebService builds the request and sends
 * it through WebController.REQUISICAO with the stored configuration. It then sorts the result
 * first by HTTP status and then by the code field of the JSON body. The caller reads valido to
 * tell success from failure.
 */
using IntegracaoBriveVo.API.Models.BriveVo.API;
using IntegracaoBriveVo.Attributes;
using IntegracaoBriveVo.Controller;
using IntegracaoBriveVo.Models;
using IntegracaoBriveVo.Models.BriveVo;
using IntegracaoBriveVo.Util;
using RestSharp;
using System.Collections.Specialized;

namespace IntegracaoBriveVo.API.Controller
{
    [EndPointAPI(Address = "/authentication/user")]
    public class ControllerLogin
    {
        /// <summary>
        /// Configuration used by every request, set once in the constructor.
        /// </summary>
        private ConfigModel mConfig;

        public ControllerLogin(ConfigModel config)
        {
            this.mConfig = config;
        }
        public Login Logar(string email, string password)
        {
            return GetWebService("/authentication/user", email, password);
        }

        private Login GetWebService(string endPoint, string email, string password)
        {
            RequisicaoModel requisicao = new RequisicaoModel();

            requisicao.Metodo = Method.POST;
            requisicao.EndPoint = endPoint;
            requisicao.FORMRequisicao = new NameValueCollection();
            requisicao.FORMRequisicao.Add("email", email);
            requisicao.FORMRequisicao.Add("password", password);

            RespostaModel resposta = WebController.REQUISICAO(this.mConfig, requisicao, false, true);

            RespostaGeneric respGeneric = new RespostaGeneric();
            
            Login login = new Login();

            if (resposta.CodigoHTTP != 200)
            {
                login.valido = false;
                login.human = "Erro " + resposta.CodigoHTTP.ToString() + " - " + resposta.Mensagem;
                // RespJSON may be null when a non-200 reply carries no body.
                login.message = "Erro " + resposta.CodigoHTTP.ToString() + " - " + resposta.Mensagem + " - " + resposta.RespJSON?.ToString();
                login.JSONResposta = resposta.RespJSON?.ToString();
                return login;
            }
            else
            {
                // The body is first read as a RespostaGeneric only to get its code, which decides
                // how the rest of the reply is read.
                respGeneric = (RespostaGeneric)JSONController.ConverterParaObjeto(resposta.RespJSON.ToString(), respGeneric);

                if (respGeneric.code == 1)
                {
                    login = (Login)JSONController.ConverterParaObjeto(resposta.RespJSON.ToString(), login);
                    login.valido = true;
                    login.JSONResposta = resposta.RespJSON.ToString();

                    return login;
                }
                else if (respGeneric.code == 72)
                {
                    // Code 72 also counts as valid, but the body is not mapped into Login; only
                    // code, human and message are copied from the generic reply.
                    login.code = respGeneric.code;
                    login.human = respGeneric.human;
                    login.message = respGeneric.message;
                    login.valido = true;
                    return login;
                }
                else
                {
                    // Any other code leaves message and human blank and keeps only the raw JSON
                    // for the caller to inspect.
                    login.valido = false;
                    login.message = "";
                    login.human = "";
                    login.JSONResposta = resposta.RespJSON.ToString();
                    return login;
                }
            }
        }
    }
}
