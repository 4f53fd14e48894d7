/*
 * Declares the Funcao controller at /api/funcionario/funcao with no members of its own;
 * ControllerBase receives Funcao, Funcao, FuncaoData, FuncaoData as type arguments, in the same
 * pattern as Bairro.
 */
namespace IntegracaoBriveVo.API.Controller
{
    [IntegracaoBriveVo.Attributes.EndPointAPI(Address = "/api/funcionario/funcao")]
    public class ControllerFuncao : ControllerBase<
        IntegracaoBriveVo.API.Models.BriveVo.API.Funcao,
        IntegracaoBriveVo.API.Models.BriveVo.API.Funcao,
        IntegracaoBriveVo.API.Models.BriveVo.API.FuncaoData,
        IntegracaoBriveVo.API.Models.BriveVo.API.FuncaoData>
    {
        public ControllerFuncao(IntegracaoBriveVo.Models.ConfigModel config) : base(config)
        {
        }
    }
}
