/*
 * Ties the generic ControllerBase to the Funcionarios and FuncionarioData models for the
 * /api/funcionario endpoint named in EndPointAPI. Add and Edit call straight through to the base,
 * and the overrides carry a ParameterAPI attribute named "funcionario".
 */
using IntegracaoBriveVo.API.Controller.Base;
using IntegracaoBriveVo.API.Models;
using IntegracaoBriveVo.API.Models.BriveVo.API;
using IntegracaoBriveVo.Attributes;
using IntegracaoBriveVo.Controller;
using IntegracaoBriveVo.Controller.Helper;
using IntegracaoBriveVo.Models;
using IntegracaoBriveVo.Models.BriveVo;

namespace IntegracaoBriveVo.API.Controller
{
    [EndPointAPI(Address = "/api/funcionario")]
    public class ControllerFuncionario : ControllerBase<Funcionarios, Funcionarios, FuncionarioData, FuncionarioData>
    {

        public ControllerFuncionario(ConfigModel config) : base(config) {  }

        [ParameterAPI(Name = "funcionario")]
        public override RespostaGeneric Add(Funcionarios model)
        {
            return base.Add(model);
        }

        [ParameterAPI(Name = "funcionario")]
        public override RespostaGeneric Edit(Funcionarios model, long? id)
        {
            return base.Edit(model, id);
        }

    }
}
