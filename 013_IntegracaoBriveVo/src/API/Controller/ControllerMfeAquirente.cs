/*
 * Registers the MFE acquirer resource at /api/nfenfce/mfe-adquirente on top of ControllerBase. Add
 * and Edit forward unchanged to the base. Both carry the ConfigPostForm attribute with
 * AttrAsFormField set to true.
 */
using IntegracaoBriveVo.API.Models.BriveVo.API;
using IntegracaoBriveVo.Attributes;
using IntegracaoBriveVo.Models;
using IntegracaoBriveVo.Models.BriveVo;
using IntegracaoBriveVo.Util;

namespace IntegracaoBriveVo.API.Controller
{
    [EndPointAPI(Address = "/api/nfenfce/mfe-adquirente")]
    public class ControllerMfeAquirente : ControllerBase<MfeAdquirente, MfeAdquirenteData, MfeAdquirenteData, MfeAdquirenteData>
    {
        public ControllerMfeAquirente(ConfigModel config) : base(config) { }

        [ConfigPostForm(AttrAsFormField = true)]
        public override RespostaGeneric Add(MfeAdquirenteData model)
        {
            return base.Add(model);
        }

        [ConfigPostForm(AttrAsFormField = true)]
        public override RespostaGeneric Edit(MfeAdquirenteData modelo, long? id)
        {
            return base.Edit(modelo, id);
        }
    }
}
