/*
 * Binds group records to the /api/produtos/grupos address through ControllerBase, whose type
 * arguments fix the model types. Add and Edit only forward to the base and add nothing beyond a
 * ParameterAPI attribute named grupo.
 */
using IntegracaoBriveVo.Attributes;
using IntegracaoBriveVo.Models;
using IntegracaoBriveVo.Models.BriveVo;
using IntegracaoBriveVo.Models.BriveVo.API;
using IntegracaoBriveVo.Util;

namespace IntegracaoBriveVo.API.Controller
{
    [EndPointAPI(Address = "/api/produtos/grupos")]
    public class ControllerGrupo : ControllerBase <ProdutosGrupos, ProdutosGrupos, ProdutosGruposData, ProdutosGruposData>
    {
        public ControllerGrupo(ConfigModel config) : base(config) { }

        [ParameterAPI(Name = "grupo")]
        public override RespostaGeneric Add(ProdutosGrupos model)
        {
            return base.Add(model);
        }
        [ParameterAPI(Name = "grupo")]
        public override RespostaGeneric Edit(ProdutosGrupos model, long? id)
        {
            return base.Edit(model, id);
        }
    }
}
