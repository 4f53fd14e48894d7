/*
 * Reads full sale records through several public lookups. Each lookup builds a path and query and
 * shares the private Get(string) for the request and the reply handling. Get sends the path
 * through WebController.REQUISICAO and reads the code field of the JSON body. It fills
 * PedidoPreVendaCompleta only when that code is 1, and sets valido to show success.
 */
using IntegracaoBriveVo.API.Models.BriveVo.API;
using IntegracaoBriveVo.Controller;
using IntegracaoBriveVo.Models;
using IntegracaoBriveVo.Models.BriveVo;
using IntegracaoBriveVo.Util;
using System;

namespace IntegracaoBriveVo.API.Controller
{
    public class ControllerPedidoPreVendaCompleta
    {
        private readonly ConfigModel mConfig;

        public ControllerPedidoPreVendaCompleta(ConfigModel config)
        {
            mConfig = config;
        }

        public PedidoPreVendaCompleta GetPreVenda(int id, bool? bloquear = null)
        {
            string parameters = string.Empty;
            // bloquear is added only when given, and string.Format writes it as True or False
            // since nothing here lower-cases it. For example, id 7 with true gives
            // api/vendas/vendas/completa/7?bloquear=True.
            if (bloquear.HasValue)
                parameters = string.Format("?bloquear={0}", bloquear);
            return Get("api/vendas/vendas/completa/" + id + parameters);
        }

        public PedidoPreVendaCompleta GetPreVenda(int numero_doc, int numero_caixa)
        {
            string parameters = string.Empty;

            // Each filter is sent only when above zero, and bloquear=false is always appended
            // last. Example: numero_doc 5 and numero_caixa 2 give
            // api/vendas/vendas/completa?numero_documento=5&&numero_caixa=2&bloquear=false.
            if(numero_doc > 0)
                parameters = string.Format("{0}numero_documento={1}&", parameters, numero_doc);
            if (numero_caixa > 0)
                parameters = string.Format("{0}&numero_caixa={1}&", parameters, numero_caixa);

            return Get("api/vendas/vendas/completa?"+ parameters + "bloquear=false");
        }

        public PedidoPreVendaCompleta Get(int id)
        {
            return Get("api/vendas/filtrar-nota?id=" + id);
        }

        /// <summary>
        /// Queries filtrar-nota by numero_nfe, ambiente and modelo when each is non-empty. It
        /// always adds data_venda as yyyy-MM-dd, which closes the query.
        /// </summary>
        public PedidoPreVendaCompleta Get(string numero_nfe, string ambiente, string modelo, DateTime data_venda)
        {
            string parameters = string.Empty;

            if (!string.IsNullOrEmpty(numero_nfe))
                parameters = parameters + "numero_nfe=" + numero_nfe + "&";

            if (!string.IsNullOrEmpty(ambiente))
                parameters = parameters + "&ambiente=" + ambiente + "&";

            if (!string.IsNullOrEmpty(modelo))
                parameters = parameters + "&modelo=" + modelo + "&";

            parameters = parameters + "data_venda=" + data_venda.ToString("yyyy-MM-dd");
                
            return Get("api/vendas/filtrar-nota?"+ parameters);
        }

        /// <summary>
        /// Uses the same endpoint without a date; each non-empty field adds its pair, so numero_nfe
        /// 12 and modelo 3 give api/vendas/filtrar-nota?numero_nfe=12&amp;&amp;modelo=3&amp;. This
        /// overload differs from the one above only by the type of its last parameter, so passing a
        /// DateTime picks the other one.
        /// </summary>
        public PedidoPreVendaCompleta Get(string numero_nfe, string serie, string modelo, string ambiente)
        {
            string parameters = string.Empty;

            if (!string.IsNullOrEmpty(numero_nfe))
                parameters = parameters + "numero_nfe=" + numero_nfe + "&";

            if (!string.IsNullOrEmpty(serie))
                parameters = parameters + "&serie=" + serie + "&";

            if (!string.IsNullOrEmpty(modelo))
                parameters = parameters + "&modelo=" + modelo + "&";

            if (!string.IsNullOrEmpty(ambiente))
                parameters = parameters + "&ambiente=" + ambiente + "&";

            return Get("api/vendas/filtrar-nota?" + parameters.TrimEnd('$'));
        }

        private PedidoPreVendaCompleta Get(string endPoint)
        {
            RequisicaoModel requisicao = new RequisicaoModel();

            requisicao.EndPoint = endPoint;

            RespostaModel resposta = WebController.REQUISICAO(this.mConfig, requisicao, false, true);

            RespostaGeneric respGeneric = new RespostaGeneric();
            PedidoPreVendaCompleta preVenda = new PedidoPreVendaCompleta();

            // Non-200 replies report the status and message and keep any body in JSONResposta.
            if (resposta.CodigoHTTP != 200)
            {
                preVenda.valido = false;
                preVenda.human = "Erro " + resposta.CodigoHTTP.ToString() + " - " + resposta.Mensagem;
                preVenda.message = "Erro " + resposta.CodigoHTTP.ToString() + " - " + resposta.Mensagem + " - " + resposta.RespJSON?.ToString();
                preVenda.JSONResposta = resposta.RespJSON?.ToString();
                return preVenda;
            }
            else
            {
                respGeneric = (RespostaGeneric)JSONController.ConverterParaObjeto(resposta.RespJSON.ToString(), respGeneric);

                if (respGeneric.code == 1)
                {
                    preVenda = (PedidoPreVendaCompleta)JSONController.ConverterParaObjeto(resposta.RespJSON.ToString(), preVenda);
                    preVenda.valido = true;
                    preVenda.JSONResposta = resposta.RespJSON.ToString();

                    return preVenda;
                }
                else
                {
                    // For any code other than 1, the body is read again as a RespostaGeneric, so
                    // message carries the server's text while human stays empty.
                    preVenda.valido = false;
                    preVenda.message = "";
                    preVenda.human = "";
                    preVenda.JSONResposta = resposta.RespJSON.ToString();
                    if (!string.IsNullOrEmpty(preVenda.JSONResposta))
                    {
                        RespostaGeneric respGenerics = new RespostaGeneric();
                        respGenerics = (RespostaGeneric)JSONController.ConverterParaObjeto(preVenda.JSONResposta, respGenerics);
                        preVenda.message = respGenerics.message;
                    }

                    return preVenda;
                }
            }
        }
    }
}
