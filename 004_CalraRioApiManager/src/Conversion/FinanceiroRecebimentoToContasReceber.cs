/*
 * Converts a BriveVo receipt record into a local ContasReceber, turning its text fields into
 * integers, decimals and dates through the Util extensions.
 */
using Mireria.DataManager.Modelo;
using IntegracaoBriveVo.API.Models.BriveVo.API;
using CalraRio.ApiManager.Conversion.Util;


namespace CalraRio.ApiManager.Conversion
{
    public static class FinanceiroRecebimentoToContasReceber
    {
        public static ContasReceber DoConversion(FinanceiroRecebimentoData modeloBriveVo)
        {
            var contareceber = new ContasReceber();

            contareceber.ID = modeloBriveVo.id.ToIntSafe(0);
            contareceber.PedidoID = modeloBriveVo.venda_id.ToIntSafe(0);

            // When data_venda is null or empty, data_lancamento is used as the sale date instead.
            if (string.IsNullOrEmpty(modeloBriveVo.data_venda))
            { 
                contareceber.DataVenda = modeloBriveVo.data_lancamento.ToDateTimeSafe();
            }
            else
            {
                contareceber.DataVenda = modeloBriveVo.data_venda.ToDateTimeSafe();
            }
            contareceber.FormaPagamento = modeloBriveVo.forma_pagamento_nome;
            // The instalment value is valor_original minus valor, so "100.00" and "40.00" give a
            // ValorParcela of 60, not the original amount.
            var valor = (modeloBriveVo.valor_original.ToDecimalSafe(0) - modeloBriveVo.valor.ToDecimalSafe(0));
            contareceber.ValorParcela = valor;
            contareceber.Vencimento = modeloBriveVo.vencimento.ToDateTimeSafe();
            return contareceber;
        }

    }
}
