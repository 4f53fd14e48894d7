/*
 * Binds ProdutoSetorImpressao and ProdutoSetorImpressaoData to
 * "/api/restaurantes/setoresimpressao/produto", marked API and pagination version V2. The
 * constructor only hands the ConfigModel to ControllerBase, so all request handling is inherited.
 */
using IntegracaoBriveVo.API.Models.BriveVo.API;
using IntegracaoBriveVo.Attributes;
using IntegracaoBriveVo.Models;
using IntegracaoBriveVo.Models.BriveVo;
using System;

namespace IntegracaoBriveVo.API.Controller
{
    [ApiVersion(Version = ApiVersionEnum.V2)]
    [PaginationVersion(Version = PaginationVersionEnum.V2)]
    [EndPointAPI(Address = "/api/restaurantes/setoresimpressao/produto")] 
    public class ControllerProdutoSetorImpressao : ControllerBase<ProdutoSetorImpressao, ProdutoSetorImpressao, ProdutoSetorImpressaoData, ProdutoSetorImpressaoData>
    {
        public ControllerProdutoSetorImpressao(ConfigModel config) : base(config)
        {

        }
    }
}
