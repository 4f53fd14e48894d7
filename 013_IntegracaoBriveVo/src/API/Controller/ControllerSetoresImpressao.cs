/*
 * Binds SetorImpressao and SetorImpressaoData to "/api/restaurantes/setoresimpressao" with API and
 * pagination version V2, inheriting request handling from ControllerBase.
 */
using IntegracaoBriveVo.Attributes;
using IntegracaoBriveVo.Models;
using IntegracaoBriveVo.Models.BriveVo;
using IntegracaoBriveVo.Models.BriveVo.API;
using System;

namespace IntegracaoBriveVo.API.Controller
{
    [ApiVersion(Version = ApiVersionEnum.V2)]
    [PaginationVersion(Version = PaginationVersionEnum.V2)]
    [EndPointAPI(Address = "/api/restaurantes/setoresimpressao")]
    public class ControllerSetoresImpressao : ControllerBase<SetorImpressao, SetorImpressaoData, SetorImpressaoData, SetorImpressaoData>
    {
        public ControllerSetoresImpressao(ConfigModel config) : base(config)
        {

        }

        /// <summary>
        /// Forwards straight to the inherited Edit. The method attributes repeat the class address
        /// and set AttrAsFormField for this call.
        /// </summary>
        [EndPointAPIMethod(Address = "/api/restaurantes/setoresimpressao") ]
        [ConfigPostForm(AttrAsFormField = true)]
        public RespostaGeneric Edit(SetorImpressaoData model, long? id)
        {
            return base.Edit(model, id);
        }
    }
}
