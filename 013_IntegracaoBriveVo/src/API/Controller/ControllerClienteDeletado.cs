/*
 * Reads the list of deleted clients since a sync timestamp, either one page at a time or all pages
 * merged into one result. GetByTimeStamp sends a single GET through WebController. It turns the
 * HTTP and JSON outcome into a ClientesDeletados holding valido, the message texts and the raw
 * JSON. GetAllByTimeStamp calls it page by page until it reaches the page count reported in
 * meta.page.count, and appends each page's data to one list. The only state kept is the config
 * passed to the constructor.
 */
using IntegracaoBriveVo.API.Models.BriveVo.API;
using IntegracaoBriveVo.Attributes;
using IntegracaoBriveVo.Controller;
using IntegracaoBriveVo.Models;
using IntegracaoBriveVo.Models.BriveVo;
using IntegracaoBriveVo.Models.BriveVo.API;
using System.Collections.Generic;

namespace IntegracaoBriveVo.API.Controller
{
    [EndPointAPI(Address = "/api/clientes/deletados")]
    public class ControllerClienteDeletado
    {
        private ConfigModel config;

        public ControllerClienteDeletado(ConfigModel config)
        {
            this.config = config;
        }

        /// <summary>
        /// A status of 200 is not enough for success. The body is first read as RespostaGeneric to
        /// check its code, and only a Sucesso code leads to the body being read again as
        /// ClientesDeletados. For page 2 and timestamp T the path is
        /// api/clientes/deletados/ultima_sincronizacao/T/page/2.
        /// </summary>
        public ClientesDeletados GetByTimeStamp(long page, string timestamp)
        {
            var oRequest = new RequisicaoModel();           
            oRequest.EndPoint = string.Format("api/clientes/deletados/ultima_sincronizacao/{0}/page/{1}", timestamp, page);

            RespostaModel resp = WebController.REQUISICAO(config, oRequest, false, true);
            RespostaGeneric respGeneric = new RespostaGeneric();
            ClientesDeletados respFinal = new ClientesDeletados();

            if (resp.CodigoHTTP != 200)
            {
                respFinal.valido = false;
                respFinal.human = "Erro " + resp.CodigoHTTP + " - " + resp.Mensagem;
                respFinal.message = "Erro " + resp.CodigoHTTP + " - " + resp.Mensagem + " - " + resp.RespJSON?.ToString();
                respFinal.JSONResposta = resp.RespJSON?.ToString();

                return respFinal;
            }

            respGeneric = (RespostaGeneric)JSONController.ConverterParaObjeto(resp.RespJSON.ToString(), respGeneric);

            if (respGeneric.code == (int)ECodeRetorno.Sucesso)
            {
                respFinal = (ClientesDeletados)JSONController.ConverterParaObjeto(resp.RespJSON.ToString(), respFinal);
                respFinal.valido = true;
                respFinal.JSONResposta = resp.RespJSON.ToString();

                return respFinal;
            }

            // A 200 reply with any other code comes back with an empty message and human, so the
            // raw JSONResposta is the only detail the caller gets.
            respFinal.valido = false;
            respFinal.message = "";
            respFinal.human = "";
            respFinal.JSONResposta = resp.RespJSON.ToString();

            return respFinal;
        }

        public ClientesDeletados GetAllByTimeStamp(string timestamp)
        {           

            // totalReg starts at 1, so page 1 is always requested. After each page it becomes
            // meta.page.count, so a count of 3 reads pages 1, 2 and 3.
            long page = 1;
            long totalReg = 1;
            //Get first result to check total page number by search
            ClientesDeletados final = new ClientesDeletados();
            final.data = new List<ClienteDeletadoData>();

            while (page <= totalReg)
            {
                ClientesDeletados respAtual = GetByTimeStamp(page, timestamp);
                // On failure the items gathered from earlier pages are kept but valido becomes
                // false, and the failing page's JSON is appended after theirs.
                if (!respAtual.valido)
                {
                    final.valido = false;
                    final.message = respAtual.message;
                    final.human = respAtual.human;
                    final.JSONResposta += respAtual.JSONResposta;
                    break;
                }
                // Each page overwrites date_sync, so the result carries the value from the last
                // page read.
                final.date_sync = respAtual.date_sync;
                final.data.AddRange(respAtual.data);
                final.valido = true;
                final.JSONResposta += respAtual.JSONResposta;
                // A failed page has no data or meta, so the loop ends before reaching here.
                totalReg = respAtual.meta.page.count;
                page++;
            }


            return final;
        }
    }
}
