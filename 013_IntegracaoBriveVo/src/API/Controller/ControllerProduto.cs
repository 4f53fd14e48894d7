/*
 * Reads and writes products. Add and Edit go through ControllerBase and only add the ParameterAPI
 * name "produto". GetByTimeStamp and GetAllByTimeStamp call WebController directly to fetch
 * products changed since a sync timestamp. GetByTimeStamp reads the class's ParameterURL attribute
 * to decide whether to ask for gzip. GetAllByTimeStamp walks the pages, merges their data and
 * raises AtualizacaoStatusEvent after each page to report progress.
 */
using IntegracaoBriveVo.API.Models.BriveVo.API;
using IntegracaoBriveVo.Attributes;
using IntegracaoBriveVo.Controller;
using IntegracaoBriveVo.Models;
using IntegracaoBriveVo.Models.BriveVo;
using IntegracaoBriveVo.Models.BriveVo.API;
using System;
using System.Collections.Generic;
using System.Linq;

namespace IntegracaoBriveVo.API.Controller
{
    [EndPointAPI(Address = "/api/produtos/produtos")]
    [ParameterURL(Name = "gzip", Value = "true")]
    public class ControllerProduto : ControllerBase<ProdutosProdutosGet, ProdutosProdutos, ProdutosProdutosDataGet, ProdutosProdutosData>
    {
        /// <summary>
        /// Kept here because the timestamp methods build and send their requests themselves.
        /// </summary>
        private ConfigModel config;

        public ControllerProduto(ConfigModel config) : base(config)
        {
            this.config = config;
        }

        [ParameterAPI(Name = "produto")]
        public override RespostaGeneric Add(ProdutosProdutos model)
        {
            return base.Add(model);
        }

        [ParameterAPI(Name = "produto")]
        public override RespostaGeneric Edit(ProdutosProdutos model, long? id)
        {
            return base.Edit(model, id);
        }

        /// <summary>
        /// Hides the base event with new, so handlers attached through a ControllerBase-typed
        /// reference don't receive the progress calls raised below.
        /// </summary>
        public new event AtualizacaoStatusEventHandler AtualizacaoStatusEvent;

        public ProdutosProdutosGet GetByTimeStamp(long page, string timestamp)
        {
            bool gzip = false;
            // With the class attribute value "true", page 2 for timestamp T becomes
            // api/produtos/produtos/ultima_sincronizacao/T/page/2?gzip=true. With no attribute or
            // a null value, no query is added. bool.Parse throws on any value other than true or
            // false.
            ParameterURL gzipParam = (ParameterURL)Attribute.GetCustomAttributes(this.GetType(), typeof(ParameterURL)).FirstOrDefault();
            if (gzipParam?.Value != null)
                gzip = bool.Parse(gzipParam.Value);

            var oRequest = new RequisicaoModel();            
            oRequest.EndPoint = string.Format("api/produtos/produtos/ultima_sincronizacao/{0}/page/{1}{2}", timestamp, page, gzip ? "?gzip=true" : "");

            RespostaModel resp = WebController.REQUISICAO(config, oRequest, false, true);
            RespostaGeneric respGeneric = new RespostaGeneric();
            ProdutosProdutosGet respFinal = new ProdutosProdutosGet();

            if (resp.CodigoHTTP != 200)
            {
                respFinal.valido = false;
                respFinal.human = "Erro " + resp.CodigoHTTP + " - " + resp.Mensagem;
                respFinal.message = "Erro " + resp.CodigoHTTP + " - " + resp.Mensagem + " - " + resp.RespJSON?.ToString();
                respFinal.JSONResposta = resp.RespJSON?.ToString();

                return respFinal;
            }

            respGeneric = (RespostaGeneric)JSONController.ConverterParaObjeto(resp.RespJSON.ToString(), respGeneric);

            // The body is first read as RespostaGeneric for its code. Only Sucesso leads to a
            // second read as ProdutosProdutosGet; any other code returns valido false with empty
            // texts.
            if (respGeneric.code == (int)ECodeRetorno.Sucesso)
            {
                respFinal = (ProdutosProdutosGet)JSONController.ConverterParaObjeto(resp.RespJSON.ToString(), respFinal);
                respFinal.valido = true;
                respFinal.JSONResposta = resp.RespJSON.ToString();

                return respFinal;
            }

            respFinal.valido = false;
            respFinal.message = "";
            respFinal.human = "";
            respFinal.JSONResposta = resp.RespJSON.ToString();

            return respFinal;
        }

        public ProdutosProdutosGet GetAllByTimeStamp(string timestamp)
        {
            // Both counters start at 1, so page 1 is always fetched. After that the loop runs up
            // to meta.page.count.
            long page = 1;
            long totalReg = 1;
            //Get first result to check total page number by search
            ProdutosProdutosGet final = new ProdutosProdutosGet();
            final.data = new List<ProdutosProdutosDataGet>();

            while (page <= totalReg)
            {
                ProdutosProdutosGet respAtual = GetByTimeStamp(page, timestamp);
                // A failing page is returned as it stands, so the items gathered from earlier
                // pages are dropped.
                if (!respAtual.valido)
                {
                    return respAtual;
                }
                final.date_sync = respAtual.date_sync;
                final.data.AddRange(respAtual.data);
                final.valido = true;
                final.JSONResposta += respAtual.JSONResposta;
                // A failed page is returned above, before its meta is read.
                totalReg = respAtual.meta.page.count;

                // A count of 0 is reported as 1, so listeners never receive a total of zero. With
                // a count of 3 the calls are (1,3), (2,3) and (3,3).
                AtualizacaoStatusEvent?.Invoke(page, totalReg == 0 ? 1 : totalReg);

                page++;
            }


            return final;
        }
    }
}
