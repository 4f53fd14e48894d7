using IntegracaoBriveVo.API.Controller;
using IntegracaoBriveVo.API.Models.BriveVo.API;
using IntegracaoBriveVo.Attributes;
using IntegracaoBriveVo.Controller;
using IntegracaoBriveVo.Models;
using IntegracaoBriveVo.Models.BriveVo;
using System.Collections.Generic;

namespace IntegracaoBriveVo.API.Controller
{
    /// <summary>
    /// The endpoint attribute is not read here; GetByTimeStamp builds its own relative path without
    /// the leading slash.
    /// </summary>
    [EndPointAPI(Address = "/api/produtos/deletados")]
    public class ControllerProdutoDeletado
    {
        ConfigModel config;
        public ControllerProdutoDeletado(ConfigModel config)
        {
            this.config = config;
        }

        /// <summary>
        /// Returns valido = false with the HTTP status in human/message on a non-200 reply, and
        /// with empty texts when the body's code is not 1.
        /// </summary>
        public ProdutosDeletados GetByTimeStamp(long page, string timestamp)
        {
            var requisicao = new RequisicaoModel();

            requisicao.EndPoint = $"api/produtos/deletados/ultima_sincronizacao/{timestamp}/page/{page}";

            var response = WebController.REQUISICAO(this.config, requisicao, false, true);
            var obj = new RespostaGeneric();
            var obj2 = new ProdutosDeletados();

            if (response.CodigoHTTP != 200)
            {
                obj2.valido = false;
                obj2.human = $"Erro {response.CodigoHTTP.ToString()} - {response.Mensagem}";
                obj2.message = $"Erro {response.CodigoHTTP.ToString()} - {response.Mensagem} - {response.RespJSON?.ToString() }";
                obj2.JSONResposta = response.RespJSON?.ToString();
                return obj2;
            }

            // The body is first read as RespostaGeneric only to check code; the typed model is
            // parsed only when code == 1.
            obj = JSONController.ConverterParaObjeto(response.RespJSON.ToString(), obj) as RespostaGeneric;

            if (obj.code == 1)
            {
                obj2 = JSONController.ConverterParaObjeto(response.RespJSON.ToString(), obj2) as ProdutosDeletados;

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

        /// <summary>
        /// Starts with pageCount = 1 so the first page is always fetched, then trusts
        /// meta.page.count from each reply to decide whether to continue.
        /// </summary>
        public IntegracaoBriveVo.API.Models.BriveVo.API.ProdutosDeletados GetAllByTimeStamp(string timestamp)
        {
            long page = 1;
            long pageCount = 1;

            var data = new ProdutosDeletados();
            data.data = new List<ProdutoDeletadoData>();

            while (page <= pageCount)
            {
                var response = GetByTimeStamp(page, timestamp);
                if (!response.valido)
                {
                    return response;
                }
                data.date_sync = response.date_sync;
                // Pages are appended in order, so the list holds every page's items; date_sync
                // ends up as the last page's value.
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
