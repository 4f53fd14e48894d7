/*
 * Declares the controller for Bairro records at the /api/endereco/bairros path, with all behaviour
 * taken from ControllerBase, which receives Bairro twice and then BairroData twice as type
 * arguments.
 */
namespace IntegracaoBriveVo.API.Controller
{
    [IntegracaoBriveVo.Attributes.EndPointAPI(Address = "/api/endereco/bairros")]
    public class ControllerBairro : ControllerBase<
        IntegracaoBriveVo.API.Models.BriveVo.API.Bairro,
        IntegracaoBriveVo.API.Models.BriveVo.API.Bairro,
        IntegracaoBriveVo.API.Models.BriveVo.API.BairroData,
        IntegracaoBriveVo.API.Models.BriveVo.API.BairroData>
    {
        public ControllerBairro(IntegracaoBriveVo.Models.ConfigModel config) : base(config)
        {
        }
    }
}
