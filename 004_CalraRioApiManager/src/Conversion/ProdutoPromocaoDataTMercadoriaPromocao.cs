/*
 * Expands one BriveVo promotion into a list of MercadoriaPromocao rows, one for each entry in
 * itens. The promotion-level data is repeated on every row: id, description, active flag, dates,
 * weekday flags and creation time. The item supplies the product, promotion type, quantities and
 * price. Start and end moments combine the calendar date of data_hora_* with the time of day of
 * hora_*. An empty itens list gives an empty result.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using IntegracaoBriveVo.API.Models.BriveVo.API;
using Mireria.DataManager.Modelo;
using CalraRio.ApiManager.Conversion.Util;

namespace CalraRio.ApiManager.Conversion
{
    public static class ProdutoPromocaoDataTMercadoriaPromocao
    {
        public static List<MercadoriaPromocao> DoConversion(ProdutoPromocaoData modeloOrigem)
        {
            var listMercadoriaPromocao = new List<MercadoriaPromocao>();
     
            foreach (var itens in modeloOrigem.itens)
            {
                var mercadoriapromocao = new MercadoriaPromocao();
                mercadoriapromocao.IDPromocao = modeloOrigem.id;
                mercadoriapromocao.PromocaoAplicada = modeloOrigem.descricao;
                mercadoriapromocao.Ativa = modeloOrigem.ativa.IntToBooleanSafe(false);
                // The DiaHoraFim and DiaHoraInicio values set here are overwritten below by the
                // combined date-and-time values.
                mercadoriapromocao.DiaHoraFim = modeloOrigem.data_hora_fim.ToDateTimeSafe();
                mercadoriapromocao.DiaHoraInicio = modeloOrigem.data_hora_inicio.ToDateTimeSafe();
                mercadoriapromocao.PromocaoDataFim = modeloOrigem.data_hora_fim.ToDateTimeSafe();

                mercadoriapromocao.PromocaoDataFim = modeloOrigem.data_hora_fim.ToDateTimeSafe();
                mercadoriapromocao.PromocaoDataInicio = modeloOrigem.data_hora_inicio.ToDateTimeSafe();

                var date = modeloOrigem.data_hora_inicio.ToDateTimeSafe();
                // Only the year, month and day of data_hora_inicio are kept, and the clock time
                // comes from hora_inicio. A hora_inicio of 08:30:00 gives 08:30:00 on the start
                // date, whatever time data_hora_inicio carried.
                DateTime inicio = new DateTime(date.Year, date.Month, date.Day, modeloOrigem.hora_inicio.ToDateTimeSafe().Hour, modeloOrigem.hora_inicio.ToDateTimeSafe().Minute, modeloOrigem.hora_inicio.ToDateTimeSafe().Second);
                mercadoriapromocao.PromocaoHoraInicio = inicio;
                mercadoriapromocao.DiaHoraInicio = inicio;

                date = modeloOrigem.data_hora_fim.ToDateTimeSafe();
                // The end is combined the same way. A hora_fim of 22:00:00 sets both
                // PromocaoHoraFim and DiaHoraFim to 22:00 on the end date.
                DateTime fim = new DateTime(date.Year, date.Month, date.Day, modeloOrigem.hora_fim.ToDateTimeSafe().Hour, modeloOrigem.hora_fim.ToDateTimeSafe().Minute, modeloOrigem.hora_fim.ToDateTimeSafe().Second);
                mercadoriapromocao.PromocaoHoraFim = fim;
                mercadoriapromocao.DiaHoraFim = fim;

                mercadoriapromocao.DiaSegunda = modeloOrigem.segunda.IntToBooleanSafe(false);
                mercadoriapromocao.DiaTerca = modeloOrigem.terca.IntToBooleanSafe(false);
                mercadoriapromocao.DiaQuarta = modeloOrigem.quarta.IntToBooleanSafe(false);
                mercadoriapromocao.DiaQuinta = modeloOrigem.quinta.IntToBooleanSafe(false);
                mercadoriapromocao.DiaSexta = modeloOrigem.sexta.IntToBooleanSafe(false);
                mercadoriapromocao.DiaSabado = modeloOrigem.sabado.IntToBooleanSafe(false);
                mercadoriapromocao.DiaDomingo = modeloOrigem.domingo.IntToBooleanSafe(false);
                mercadoriapromocao.Lancamento_DataHora = modeloOrigem.created_at.ToDateTimeSafe();

                mercadoriapromocao.TipoPromocao = itens.tipo_promocao;
                // DescontoTipo is the text "1" when percentual_promocao converts to a positive
                // integer and "0" otherwise. For example, "10" gives "1" and "0" gives "0".
                mercadoriapromocao.DescontoTipo = itens.percentual_promocao.ToIntSafe(0) > 0 ? "1" : "0";
                // The helper receives tipo_promocao, so the label follows the item's promotion
                // type code.
                mercadoriapromocao.PromocaoQuantidadeTipo = GetPromocaoQuantidadeTipo(itens.tipo_promocao);
                mercadoriapromocao.MercadoriaID = itens.produto_id.ToIntSafe(0);
                // decimal.Parse reads the invariant culture and throws on empty text. The cast
                // truncates, so "3.9" becomes 3.
                mercadoriapromocao.QuantidadeCriterio = (int)(decimal.Parse(itens.quantidade, CultureInfo.InvariantCulture));
                // Preco is parsed in the invariant culture too, so "4.50" gives 4.50. A comma is
                // read as a group separator, so "4,50" gives 450.
                mercadoriapromocao.Preco = decimal.Parse(itens.valor_promocional_unidade, CultureInfo.InvariantCulture);
                // PromocaoQuantidade only records whether a quantity description exists: 1 for any
                // non-empty text, 0 otherwise.
                mercadoriapromocao.PromocaoQuantidade = string.IsNullOrEmpty(itens.descricao_promocional_quantidade) ? 0 : 1;
                // PromocaoMultiplos holds the same truncated quantidade as QuantidadeCriterio.
                mercadoriapromocao.PromocaoMultiplos = (int)decimal.Parse(itens.quantidade, CultureInfo.InvariantCulture);
                // quantidade_bonificada must also be non-empty numeric text. "1.0" gives 1.
                mercadoriapromocao.PromocaoQuantidadeBonificada = (int)decimal.Parse(itens.quantidade_bonificada, CultureInfo.InvariantCulture);

                listMercadoriaPromocao.Add(mercadoriapromocao);

            }
            return listMercadoriaPromocao;
        }

        /// <summary>
        /// Maps the compact type codes to display labels. Matching is exact and case-sensitive, so
        /// any other value, including null, gives an empty string.
        /// </summary>
        private static string GetPromocaoQuantidadeTipo(string descricao_promocional_quantidade)
        {
            switch (descricao_promocional_quantidade)
            {
                case "APARTIRDE":
                    return "A PARTIR DE";
                case "MAISPORMENOS":
                    return "LEVE MAIS PAGUE MENOS";
                case "MULTIPLOSDE":
                    return "MULTIPLOS DE";
                default:
                    return "";
            }
        }
    }

}
