/*
 * Exposes commands through the generic base controller, with reads set by the class-level address.
 * Add and Edit pass straight to the base, but carry their own method-level address and the
 * "comando" parameter name.
 */
using IntegracaoBriveVo.API.Models.BriveVo.API;
using IntegracaoBriveVo.Attributes;
using IntegracaoBriveVo.Models;

namespace IntegracaoBriveVo.API.Controller
{
    [EndPointAPI(Address = "/api/comandos/comandos")]
    public class ControllerComando : ControllerBase<Comando, ComandoData,ComandoData, ComandoData>
    {
        public ControllerComando(ConfigModel config) : base(config) { }

        /// <summary>
        /// The method-level address uses the singular "/api/comandos/comando" path, unlike the
        /// plural path on the class.
        /// </summary>
        [EndPointAPIMethod(Address = "/api/comandos/comando")]
        [ParameterAPI(Name = "comando")]
        public override IntegracaoBriveVo.Models.BriveVo.RespostaGeneric Add(ComandoData model)
        {
            return base.Add(model);
        }

        [EndPointAPIMethod(Address = "/api/comandos/comando")]
        [ParameterAPI(Name = "comando")]
        public override IntegracaoBriveVo.Models.BriveVo.RespostaGeneric Edit(ComandoData model, long? id)
        {
            return base.Edit(model, id);
        }
    }
}
