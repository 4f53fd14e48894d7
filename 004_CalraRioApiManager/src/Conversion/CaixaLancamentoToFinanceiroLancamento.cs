/*
 * Converts a local cash-register entry into the API's financial entry record. It copies the date,
 * formatted by DateUtils.ToDateSafeUSFormat, along with the history text, cash id and user, then
 * picks one amount.
 */
using IntegracaoBriveVo.API.Models.BriveVo.API;
using Mireria.DataManager.Modelo;
using CalraRio.ApiManager.Conversion.Util;

namespace CalraRio.ApiManager.Conversion
{
    public static class CaixaLancamentoToFinanceiroLancamento
    {
        public static FinanceiroLancamentoData DoConversion(CaixaLancamento modeloMireria)
        {
            FinanceiroLancamentoData financeiroLancamentoData = new FinanceiroLancamentoData();
            financeiroLancamentoData.data = DateUtils.ToDateSafeUSFormat(modeloMireria.Data);
            financeiroLancamentoData.descricao = modeloMireria.Historico;
            financeiroLancamentoData.caixa_funcoes_id = modeloMireria.IntegracaoCaixaId;
            financeiroLancamentoData.usuario_lancamento_id = modeloMireria.Usuario.ToString();

            // The two amount checks run independently. When both ValorEntrada and ValorSaida are
            // above zero, the exit amount overwrites the entry amount. When neither is above zero,
            // valor is never assigned.
            if (modeloMireria.ValorEntrada > 0)
                financeiroLancamentoData.valor = modeloMireria.ValorEntrada.ToString();

            if (modeloMireria.ValorSaida > 0)
                financeiroLancamentoData.valor = modeloMireria.ValorSaida.ToString();

            return financeiroLancamentoData;
        }
    }
}
