/*
 * Maps company MFE key records to /api/empresa/mfe-chave through ControllerBase, using
 * MfeEmpresaChaveValidadorData for every type argument except the first. Add and Edit only forward
 * to the base, and each is marked with ConfigPostForm with AttrAsFormField set to true.
 */
using IntegracaoBriveVo.API.Models.BriveVo.API;
using IntegracaoBriveVo.Attributes;
using IntegracaoBriveVo.Models;
using IntegracaoBriveVo.Models.BriveVo;
using IntegracaoBriveVo.Util;

namespace IntegracaoBriveVo.API.Controller
{

    [EndPointAPI(Address = "/api/empresa/mfe-chave")]
    public class ControllerMfeEmpresaChaveValidador : ControllerBase<MfeEmpresaChaveValidador, MfeEmpresaChaveValidadorData, MfeEmpresaChaveValidadorData, MfeEmpresaChaveValidadorData>
    {
        public ControllerMfeEmpresaChaveValidador(ConfigModel config) : base(config) { }

        [ConfigPostForm(AttrAsFormField = true)]
        public override RespostaGeneric Add(MfeEmpresaChaveValidadorData modelo)
        {
            return base.Add(modelo);
        }

        [ConfigPostForm(AttrAsFormField = true)]
        public override RespostaGeneric Edit(MfeEmpresaChaveValidadorData modelo, long? id)
        {
            return base.Edit(modelo, id);
        }
    }
}
