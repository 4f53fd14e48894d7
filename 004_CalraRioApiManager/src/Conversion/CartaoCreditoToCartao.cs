/*
 * Converts API credit-card data into the local Cartao model. The id and fee are parsed from text
 * with StringUtils' safe converters, day and installment counts are narrowed to short, and the
 * card type name is reduced to a one-letter code.
 */
using IntegracaoBriveVo.Models.BriveVo.API;
using Mireria.DataManager.Modelo;
using CalraRio.ApiManager.Conversion.Util;
using System;

namespace CalraRio.ApiManager.Conversion
{
    public static class CartaoCreditoToCartao
    {
        public static Cartao DoConversion(CartaoCreditoData modeloBriveVo)
        {
            Cartao modeloMireria = new Cartao();
            modeloMireria.ID = StringUtils.ToIntSafe(modeloBriveVo.id);
            modeloMireria.Bandeira = modeloBriveVo.nome;
            modeloMireria.Dias = (short)modeloBriveVo.dia;
            modeloMireria.TaxaAdministracao = (decimal)StringUtils.ToDoubleSafe(modeloBriveVo.taxa_administrativa.Replace(",", "."));
            modeloMireria.CnpjFornecedor = modeloBriveVo.cnpj;
            modeloMireria.AliasCartao = modeloBriveVo.alias_cartao;
            modeloMireria.MaximoParcelas = (short)modeloBriveVo.parcelas;
            modeloMireria.brivevo_bandeira_id = modeloBriveVo.bandeira_id;
            modeloMireria.TipoCred = GetTipoCredito(modeloBriveVo.tipo);

            return modeloMireria;
        }

        /// <summary>
        /// Only the exact uppercase strings "CREDITO" and "DEBITO" map to "C" and "D". Any other
        /// value, including "Credito", null or empty, gives an empty string.
        /// </summary>
        private static string GetTipoCredito(string tipo)
        {
            if (string.IsNullOrEmpty(tipo))
                return string.Empty;
            else if (tipo == "CREDITO")
                return "C";
            else if (tipo == "DEBITO")
                return "D";
            else
                return string.Empty;
        }
    }
}
