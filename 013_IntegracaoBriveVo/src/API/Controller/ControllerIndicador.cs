/*
 * Binds Indicador and IndicadorData to the "/api/indicadores" endpoint through class attributes
 * for API and pagination version V2. The class declares no request methods of its own, so all of
 * them come from ControllerBase.
 */
using IntegracaoBriveVo.API.Models.BriveVo.API;
using IntegracaoBriveVo.Attributes;
using IntegracaoBriveVo.Models;
using System;

namespace IntegracaoBriveVo.API.Controller
{
    [ApiVersion(Version = ApiVersionEnum.V2)]
    [PaginationVersion(Version = PaginationVersionEnum.V2)]
    [EndPointAPI(Address = "/api/indicadores")]
    public class ControllerIndicador : ControllerBase<Indicador, Indicador, IndicadorData, IndicadorData>
    {
        public ControllerIndicador(ConfigModel config) : base(config)
        {

        }
    }
}
