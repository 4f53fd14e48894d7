/*
 * Exposes caixa-funcoes endpoints marked for API version V2 on top of ControllerBase, adding two
 * named actions and a re-attributed Get. Abrir and Fechar both hand their model to the inherited
 * Add, so they differ only in their address and in the ConfigPostForm setting used to send the
 * model.
 */
using IntegracaoBriveVo.API.Models.BriveVo.API;
using IntegracaoBriveVo.Attributes;
using IntegracaoBriveVo.Models.BriveVo;

namespace IntegracaoBriveVo.API.Controller {
    [IntegracaoBriveVo.Attributes.EndPointAPI(Address = "/api/api-financeiro/caixa-funcoes")]
    [ApiVersion(Version = ApiVersionEnum.V2)]
    public class ControllerFinanceiroCaixaFuncoes : ControllerBase<
        IntegracaoBriveVo.API.Models.BriveVo.API.FinanceiroGerenciamentoCaixa,
        IntegracaoBriveVo.API.Models.BriveVo.API.FinanceiroGerenciamentoCaixaData,
        IntegracaoBriveVo.API.Models.BriveVo.API.FinanceiroGerenciamentoCaixaData,
        IntegracaoBriveVo.API.Models.BriveVo.API.FinanceiroGerenciamentoCaixaData>
    {
        public ControllerFinanceiroCaixaFuncoes(IntegracaoBriveVo.Models.ConfigModel config) : base(config)
        {
        }

        /// <summary>
        /// Posts through Add with AttrAsFormField set, whereas Fechar and Get set AttrAsRaw; that
        /// flag and the address are the only differences from Fechar.
        /// </summary>
        [EndPointAPIMethod(Address = "/api/api-financeiro/caixa-funcoes/abrir")]
        [ConfigPostForm(AttrAsFormField = true)]
        public RespostaGeneric Abrir(IntegracaoBriveVo.API.Models.BriveVo.API.FinanceiroGerenciamentoCaixaData model)
        {
            return Add(model);
        }

        [EndPointAPIMethod(Address = "/api/api-financeiro/caixa-funcoes/fechar")]
        [ConfigPostForm(AttrAsRaw = true)]
        public RespostaGeneric Fechar(IntegracaoBriveVo.API.Models.BriveVo.API.FinanceiroGerenciamentoCaixaData model)
        {
            return Add(model);
        }

        /// <summary>
        /// Overrides only to attach the /aberto address and AttrAsRaw, and returns whatever
        /// base.Get produces.
        /// </summary>
        [EndPointAPIMethod(Address = "/api/api-financeiro/caixa-funcoes/aberto")]
        [ConfigPostForm(AttrAsRaw = true)]
        public override FinanceiroGerenciamentoCaixa Get()
        {
            return base.Get();
        }
    }
}
