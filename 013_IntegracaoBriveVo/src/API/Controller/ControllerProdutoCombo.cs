/*
 * Reaches the combo-product endpoint through ControllerBase, marked for version 2 of both the API
 * and the pagination. GetByProduto is the only member of its own. It calls the base GetByID and
 * differs from calling GetByID directly only by its endpoint and raw-form attributes.
 */
using IntegracaoBriveVo.API.Extensions;
using IntegracaoBriveVo.API.Models.BriveVo.API;
using IntegracaoBriveVo.Attributes;
using IntegracaoBriveVo.Controller;
using IntegracaoBriveVo.Models;
using IntegracaoBriveVo.Models.BriveVo;
using IntegracaoBriveVo.Models.BriveVo.API;
using Newtonsoft.Json.Linq;
using RestSharp;
using System;

namespace IntegracaoBriveVo.API.Controller
{
    [ApiVersion( Version = ApiVersionEnum.V2 )]
    [PaginationVersion(Version = PaginationVersionEnum.V2)]
    [EndPointAPI(Address = "/api/restaurantes/produto-combo")]
    public class ControllerProdutoCombo : ControllerBase<ProdutoCombo, ProdutoCombo, ProdutoComboData, ProdutoComboData>
    {        
        public ControllerProdutoCombo(ConfigModel config) : base(config) { }

        [EndPointAPIMethod(Address = "/api/restaurantes/produto-combo/produto")]
        [ConfigPostForm(AttrAsRaw = true)]
        public new ProdutoCombo GetByProduto(int id)
        {
            return base.GetByID(id);
        }
       
    }
}
