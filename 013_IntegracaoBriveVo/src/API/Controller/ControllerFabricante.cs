/*
 * Exposes the product manufacturer endpoint through the generic base controller. The class
 * attribute sets its address, and the Add and Edit overrides pass straight to the base
 * implementation.
 */
using IntegracaoBriveVo.Attributes;
using IntegracaoBriveVo.Controller;
using IntegracaoBriveVo.Models;
using IntegracaoBriveVo.Models.BriveVo;
using IntegracaoBriveVo.Models.BriveVo.API;
using RestSharp;

namespace IntegracaoBriveVo.API.Controller
{
    [EndPointAPI(Address = "/api/produtos/fabricantes")]
    public class ControllerFabricante : ControllerBase<ProdutosFabricantes, ProdutosFabricantes, ProdutosFabricantesData, ProdutosFabricantesData>
    {
        public ControllerFabricante(ConfigModel config) : base(config) { }

        /// <summary>
        /// Both Add and Edit send the model under the "fabricante" form parameter name, with
        /// ProdutosFabricantes as the model type.
        /// </summary>
        [ParameterAPI(Name = "fabricante")]
        public override IntegracaoBriveVo.Models.BriveVo.RespostaGeneric Add(ProdutosFabricantes model)
        {
            return base.Add(model);
        }

        [ParameterAPI(Name = "fabricante")]
        public override IntegracaoBriveVo.Models.BriveVo.RespostaGeneric Edit(ProdutosFabricantes model, long? id)
        {
            return base.Edit(model, id);
        }
    }
}
