/*
 * Copies a BriveVo payment-method record field by field into a BriveVoFormaPagamento, with no
 * lookups and no defaults.
 */
using IntegracaoBriveVo.API.Models.BriveVo.API;
using Mireria.DataManager.Modelo;
using CalraRio.ApiManager.Conversion.Util;

namespace CalraRio.ApiManager.Conversion
{
    public class FinanceiroFormaPagamentoToBriveVoFormaPagamento

    {
        public static BriveVoFormaPagamento DoConversion(FinanceiroFormaPagamentoData modeloBriveVo)
        {
            BriveVoFormaPagamento formaPagamento = new BriveVoFormaPagamento();

            // The id is the only field converted, by an explicit cast to int. Every other member
            // is assigned unchanged, so a null in the source stays null in the result.
            formaPagamento.ID = ((int)modeloBriveVo.id);
            formaPagamento.CodigoNFCe = modeloBriveVo.codigo_nfce;
            formaPagamento.Nome = modeloBriveVo.nome;
            formaPagamento.Padrao = modeloBriveVo.padrao;
            formaPagamento.Tipo = modeloBriveVo.tipo;
            formaPagamento.Ordem = modeloBriveVo.ordem;
            formaPagamento.codigo_transacao_sitef = modeloBriveVo.codigo_transacao_sitef;
            formaPagamento.carteira_digital = modeloBriveVo.carteira_digital;
            formaPagamento.Pdv_Pos = modeloBriveVo.pdv_pos;
            formaPagamento.pre_venda = modeloBriveVo.pre_venda;
            formaPagamento.atalho_numero = modeloBriveVo.atalho_numero;

            return formaPagamento;
        }

    }
}
