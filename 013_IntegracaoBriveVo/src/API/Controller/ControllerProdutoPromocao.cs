/*
 * Binds ProdutoPromocao and ProdutoPromocaoData to "/api/produtos/promocao" with API version V2.
 * It sets no pagination version and only passes the config to ControllerBase.
 */
using IntegracaoBriveVo.API.Models.BriveVo.API;
using IntegracaoBriveVo.Attributes;
using IntegracaoBriveVo.Models;
using IntegracaoBriveVo.Models.BriveVo;
using System;

namespace IntegracaoBriveVo.API.Controller
{
    [ApiVersion(Version = ApiVersionEnum.V2)]
    [EndPointAPI(Address = "/api/produtos/promocao")] 
    public class ControllerProdutoPromocao : ControllerBase<ProdutoPromocao,  ProdutoPromocao, ProdutoPromocaoData, ProdutoPromocaoData>
    {
        public ControllerProdutoPromocao(ConfigModel config) : base(config)
        {

        }
    }
}
