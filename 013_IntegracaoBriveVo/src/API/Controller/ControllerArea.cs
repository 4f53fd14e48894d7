/*
 * Binds the generic REST controller to the /api/areas/areas endpoint and redeclares Add and Edit
 * so each carries ParameterAPI "area", the form field name under which the base class posts the
 * serialized model.
 */
using IntegracaoBriveVo.API.Models.BriveVo.API;
using IntegracaoBriveVo.Attributes;
using IntegracaoBriveVo.Models;
using IntegracaoBriveVo.Models.BriveVo;
using IntegracaoBriveVo.Models.BriveVo.API;

namespace IntegracaoBriveVo.API.Controller
{
    [EndPointAPI(Address = "/api/areas/areas")]
    public class ControllerArea : ControllerBase<AreasAreas, AreasAreas, AreasAreasData, AreasAreasData>
    {
        public ControllerArea(ConfigModel config) : base(config)
        {
        }

        /// <summary>
        /// The base class reads this attribute from the override it finds by name, with inheritance
        /// off, so the attribute must sit on this redeclared method.
        /// </summary>
        [ParameterAPI(Name = "area")]

        public override RespostaGeneric Add(AreasAreas model)
        {
            return base.Add(model);
        }
        [ParameterAPI(Name = "area")]
        public override RespostaGeneric Edit(AreasAreas model,long? id)
        {
            return base.Edit(model,id);
        }
    }
}
