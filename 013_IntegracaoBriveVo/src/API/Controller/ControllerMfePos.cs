/*
 * Ties MFE POS records to /api/nfenfce/mfe-pos via ControllerBase. MfePosInsert, the second type
 * argument, is what Add and Edit accept, while MfePosData fills the last two. Both overrides just
 * forward to the base under a ConfigPostForm attribute with AttrAsFormField on.
 */
using IntegracaoBriveVo.API.Models.BriveVo.API;
using IntegracaoBriveVo.Attributes;
using IntegracaoBriveVo.Models;
using IntegracaoBriveVo.Models.BriveVo;
using IntegracaoBriveVo.Util;

namespace IntegracaoBriveVo.API.Controller
{
    [EndPointAPI(Address = "/api/nfenfce/mfe-pos")]
    public class ControllerMfePos : ControllerBase<MfePos, MfePosInsert, MfePosData, MfePosData>
    {
        public ControllerMfePos(ConfigModel config) : base(config) { }

        [ConfigPostForm(AttrAsFormField = true)]
        public override RespostaGeneric Add(MfePosInsert modelo)
        {
            return base.Add(modelo);
        }

        [ConfigPostForm(AttrAsFormField = true)]
        public override RespostaGeneric Edit(MfePosInsert modelo, long? id)
        {
            return base.Edit(modelo, id);
        }
    }
}
