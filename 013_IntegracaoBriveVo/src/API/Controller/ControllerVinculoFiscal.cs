/*
 * Binds ProdutosVinculosFiscais and the ProdutosProdutosDataVinculoFiscal data type to
 * "/api/produtos/vinculosfiscais", with no version attributes set.
 */
using IntegracaoBriveVo.API.Models.BriveVo.API;
using IntegracaoBriveVo.Attributes;
using IntegracaoBriveVo.Models;
using IntegracaoBriveVo.Models.BriveVo;
using IntegracaoBriveVo.Models.BriveVo.API;

namespace IntegracaoBriveVo.API.Controller
{
    [EndPointAPI(Address = "/api/produtos/vinculosfiscais")]
    public class ControllerVinculoFiscal : ControllerBase<ProdutosVinculosFiscais, ProdutosVinculosFiscais, IntegracaoBriveVo.Models.BriveVo.API.ProdutosProdutosDataVinculoFiscal, IntegracaoBriveVo.Models.BriveVo.API.ProdutosProdutosDataVinculoFiscal>
    {
        public ControllerVinculoFiscal(ConfigModel config) : base(config)
        {

        }

        /// <summary>
        /// Add and Edit are overridden only to tag them with the parameter name "vinculofiscal".
        /// Both pass the model and id unchanged to ControllerBase.
        /// </summary>
        [ParameterAPI(Name = "vinculofiscal")]
        public override RespostaGeneric Add(ProdutosVinculosFiscais model)
        {
            return base.Add(model);
        }

        [ParameterAPI(Name = "vinculofiscal")]
        public override RespostaGeneric Edit(ProdutosVinculosFiscais model, long? id)
        {
            return base.Edit(model, id);
        }
    }
}
