/*
 * Exposes the credit card endpoint through the generic base controller. The class attribute fixes
 * the endpoint address, and the Add and Edit overrides pass straight to the base, tagged with
 * "cartoes" as the form parameter name for the model.
 */
using IntegracaoBriveVo.Attributes;
using IntegracaoBriveVo.Models;
using IntegracaoBriveVo.Models.BriveVo.API;

namespace IntegracaoBriveVo.API.Controller
{
    [EndPointAPI(Address = "/api/financeiros/cartoes")]
    public class ControllerCartaoCredito : ControllerBase<CartaoCredito, CartaoCredito, CartaoCreditoData, CartaoCreditoData>
    {
        public ControllerCartaoCredito(ConfigModel config) : base(config) { }

        [ParameterAPI(Name = "cartoes")]
        public override IntegracaoBriveVo.Models.BriveVo.RespostaGeneric Add(CartaoCredito model)
        {
            return base.Add(model);
        }

        [ParameterAPI(Name = "cartoes")]
        public override IntegracaoBriveVo.Models.BriveVo.RespostaGeneric Edit(CartaoCredito model, long? id)
        {
            return base.Edit(model, id);
        }
    }
}
