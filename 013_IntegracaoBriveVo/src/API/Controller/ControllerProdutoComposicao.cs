/*
 * Exposes product composition records at /api/produtos/produto-composicao with all behavior
 * inherited from ControllerBase. The ApiVersion and PaginationVersion attributes mark it for
 * version 2 of both the API and the pagination scheme.
 */
using IntegracaoBriveVo.Attributes;
using IntegracaoBriveVo.Models;
using IntegracaoBriveVo.Models.BriveVo;
using IntegracaoBriveVo.Models.BriveVo.API;
using IntegracaoBriveVo.Util;

namespace IntegracaoBriveVo.API.Controller
{
    [ApiVersion(Version = ApiVersionEnum.V2)]
    [PaginationVersion(Version = PaginationVersionEnum.V2)]
    [EndPointAPI(Address = "/api/produtos/produto-composicao")]
    public class ControllerProdutoComposicao : ControllerBase<ProdutoComposicao, ProdutoComposicao, ProdutoComposicaoData, ProdutoComposicaoData>
    {
        public ControllerProdutoComposicao(ConfigModel config) : base(config) { }

    }
}
