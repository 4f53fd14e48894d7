/*
 * Fetches the products deleted since a sync timestamp from the remote API, one page at a time.
 * GetByTimeStamp requests a single page and sorts the reply into valid or invalid by its HTTP
 * status and the body's code field. GetAllByTimeStamp calls it from page 1 up to the page count
 * the server reports, merging the items as it goes. The ConfigModel stored by the constructor is
 * passed to every request.
 */
using IntegracaoBriveVo.API.Controller;
using IntegracaoBriveVo.API.Models.BriveVo.API;
using IntegracaoBriveVo.Attributes;
using IntegracaoBriveVo.Controller;
using IntegracaoBriveVo.Models;
using IntegracaoBriveVo.Models.BriveVo;
using System.Collections.Generic;

namespace IntegracaoBriveVo.API.Controller
{
    [EndPointAPI(Address = "/api/produtos/deletados")]
    public class ControllerProdutoDeletado
    {
        ConfigModel config;
        public ControllerProdutoDeletado(ConfigModel config)
        {
            this.config = config;
        }

        /// <summary>
        /// The timestamp goes into the URL path as given, with the page number after it, for
        /// example ".../ultima_sincronizacao/{timestamp}/page/2".
        /// </summary>
        public ProdutosDeletados GetByTimeStamp(long page, string timestamp)
        {
            var requisicao = new RequisicaoModel();

            requisicao.EndPoint = $"api/produtos/deletados/ultima_sincronizacao/{timestamp}/page/{page}";

            var response = WebController.REQUISICAO(this.config, requisicao, false, true);
            var respostaGeral = new RespostaGeneric();
            var retorno = new ProdutosDeletados();

            // A non-200 status becomes an invalid result: human gets the status and message,
            // message also gets the raw JSON, and RespJSON is read null-tolerantly on this path.
            if (response.CodigoHTTP != 200)
            {
                retorno.valido = false;
                retorno.human = $"Erro {response.CodigoHTTP.ToString()} - {response.Mensagem}";
                retorno.message = $"Erro {response.CodigoHTTP.ToString()} - {response.Mensagem} - {response.RespJSON?.ToString() }";
                retorno.JSONResposta = response.RespJSON?.ToString();
                return retorno;
            }

            // The body is parsed first into RespostaGeneric only to read its code, before the full
            // model is deserialized.
            respostaGeral = JSONController.ConverterParaObjeto(response.RespJSON.ToString(), respostaGeral) as RespostaGeneric;

            // Only code 1 is success. Any other code returns invalid with empty message and human,
            // keeping only the raw JSON.
            if (respostaGeral.code == 1)
            {
                retorno = JSONController.ConverterParaObjeto(response.RespJSON.ToString(), retorno) as ProdutosDeletados;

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

        public IntegracaoBriveVo.API.Models.BriveVo.API.ProdutosDeletados GetAllByTimeStamp(string timestamp)
        {
            long page = 1;
            long pageCount = 1;

            var data = new ProdutosDeletados();
            data.data = new List<ProdutoDeletadoData>();

            // pageCount starts at 1 so the first page is always requested. Each reply then resets
            // it from meta.page.count; if page 1 reports 3, pages 1, 2 and 3 are fetched.
            while (page <= pageCount)
            {
                var response = GetByTimeStamp(page, timestamp);
                if (!response.valido)
                {
                    // The first failed page is returned as is, and the items gathered from earlier
                    // pages are dropped.
                    return response;
                }
                // date_sync ends up as the last page's value, while JSONResposta is the
                // concatenation of every page's raw body.
                data.date_sync = response.date_sync;
                data.data.AddRange(response.data);
                data.valido = true;
                data.JSONResposta += response.JSONResposta;
                pageCount = response.meta.page.count;
                page++;
            }

            return data;
        }

    }
}
