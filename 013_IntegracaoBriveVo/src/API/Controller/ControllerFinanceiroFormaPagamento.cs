/*
 * Exposes the payment method endpoint through the generic base controller. The class attribute
 * sets its address, and the Add and Edit overrides pass straight to the base.
 */
using IntegracaoBriveVo.API.Models.BriveVo.API;
using IntegracaoBriveVo.Attributes;
using IntegracaoBriveVo.Models;

namespace IntegracaoBriveVo.API.Controller
{
    [EndPointAPI(Address = "/api/financeiros/forma-pagamento")]
    public class ControllerFinanceiroFormaPagamento : ControllerBase<FinanceiroFormaPagamento, FinanceiroFormaPagamentoData, FinanceiroFormaPagamentoData, FinanceiroFormaPagamentoData>
    {
        public ControllerFinanceiroFormaPagamento(ConfigModel config) : base(config) { }

        /// <summary>
        /// Both Add and Edit use the "forma_pagamento" form parameter name, and
        /// FinanceiroFormaPagamentoData serves as the model type for every generic slot.
        /// </summary>
        [ParameterAPI(Name = "forma_pagamento")]
        public override IntegracaoBriveVo.Models.BriveVo.RespostaGeneric Add(FinanceiroFormaPagamentoData model)
        {
            return base.Add(model);
        }

        [ParameterAPI(Name = "forma_pagamento")]
        public override IntegracaoBriveVo.Models.BriveVo.RespostaGeneric Edit(FinanceiroFormaPagamentoData model, long? id)
        {
            return base.Edit(model, id);
        }
    }
}
