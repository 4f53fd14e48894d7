/*
 * Declares the Credenciadora controller for /api/financeiros/credenciadora, with nothing beyond
 * ControllerBase. Unlike Bairro, only the first type argument is Credenciadora and the other three
 * are CredenciadoraData.
 */
namespace IntegracaoBriveVo.API.Controller
{
    [IntegracaoBriveVo.Attributes.EndPointAPI(Address = "/api/financeiros/credenciadora")]
    public class ControllerCredenciadora : ControllerBase<
        IntegracaoBriveVo.API.Models.BriveVo.API.Credenciadora,
        IntegracaoBriveVo.API.Models.BriveVo.API.CredenciadoraData,
        IntegracaoBriveVo.API.Models.BriveVo.API.CredenciadoraData,
        IntegracaoBriveVo.API.Models.BriveVo.API.CredenciadoraData>
    {
        public ControllerCredenciadora(IntegracaoBriveVo.Models.ConfigModel config) : base(config)
        {
        }
    }
}
