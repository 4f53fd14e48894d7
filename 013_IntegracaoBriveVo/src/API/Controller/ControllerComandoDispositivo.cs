/*
 * Maps the command-device endpoint onto the generic base controller, adding only the address
 * attribute and constructor.
 */
using IntegracaoBriveVo.API.Models.BriveVo.API;
using IntegracaoBriveVo.Attributes;
using IntegracaoBriveVo.Models;

namespace IntegracaoBriveVo.API.Controller
{
    [EndPointAPI(Address = "/api/comandos/dispositivos")]
    public class ControllerComandoDispositivo : ControllerBase<ComandoDispositivo, ComandoDispositivo, ComandoDispositivoData, ComandoDispositivoData>
    {
        public ControllerComandoDispositivo(ConfigModel config) : base(config) { }        
    }
}
