/*
 * Exposes the client type endpoint through the generic base controller. The class attribute sets
 * its address, and the Add and Edit overrides only pass to the base, tagged with "tipo_cliente" as
 * the form parameter name.
 */
using IntegracaoBriveVo.API.Models.BriveVo.API;
using IntegracaoBriveVo.Attributes;
using IntegracaoBriveVo.Models;

namespace IntegracaoBriveVo.API.Controller
{
    [EndPointAPI(Address = "/api/tipo-cliente")]
    public class ControllerClienteTipo : ControllerBase<ClientesTipos, ClientesTiposData, ClientesTiposData, ClientesTiposData>
    {
        public ControllerClienteTipo(ConfigModel config) : base(config) { }

        [ParameterAPI(Name = "tipo_cliente")]
        public override IntegracaoBriveVo.Models.BriveVo.RespostaGeneric Add(ClientesTiposData model)
        {
            return base.Add(model);
        }

        [ParameterAPI(Name = "tipo_cliente")]
        public override IntegracaoBriveVo.Models.BriveVo.RespostaGeneric Edit(ClientesTiposData model, long? id)
        {
            return base.Edit(model, id);
        }
    }
}
