/*
 * Flattens a BriveVo totals record into a list of CaixaLancamento entries in a fixed order. The
 * list starts with one cash withdrawal and one cash supply, then adds one entry per payment
 * method, per received payment and per card brand. The first two are added even when sangria or
 * suprimento is zero, so the list always has at least two entries. forma_pagamento, recebimento
 * and agrupado_bandeira are each enumerated without a null check. Sales and receipts carry their
 * amount in a single Pagamento inside FormasPagamento, while card brands carry it in SaldoCartao.
 */
using System.Collections.Generic;
using Mireria.DataManager.Modelo;
using IntegracaoBriveVo.API.Models.BriveVo.API;
using CalraRio.ApiManager.Conversion.Util;
using Mireria.DataManager.Controle;
using Mireria.DataManager.Util;

namespace CalraRio.ApiManager.Conversion
{
    public static class TotalizadorToCaixaLancamento
    {
        public static List<CaixaLancamento> DoConversion(TotalizadorData modeloBrivevo)
        {
            var listaLancamentos = new List<CaixaLancamento>();

            //1. Sangria
            listaLancamentos.Add(new CaixaLancamento()
            {
                ValorSaida = modeloBrivevo.sangria,
                Tipo = "ESPECIE",
                Origem = EnumCaixaLancamentoOrigem.SANGRIA
            });

            //2. Suprimento
            listaLancamentos.Add(new CaixaLancamento()
            {
                ValorEntrada = modeloBrivevo.suprimento,
                Tipo = "ESPECIE",
                Origem = EnumCaixaLancamentoOrigem.SUPRIMENTO
            });

            //3. Pagamentos
            foreach (var pagamento in modeloBrivevo.forma_pagamento)
            {
                // A sales entry uses the payment method name as Tipo and holds its amount only
                // inside the Pagamento. No ValorEntrada is set, unlike the receipts below.
                var item = new CaixaLancamento();

                item.Tipo = pagamento.forma_pagamento_nome;
                item.FormasPagamento = new List<Pagamento>();
                item.Origem = EnumCaixaLancamentoOrigem.VENDA;

                // ValorPago and ValorDigitado get the same converted valor, so both read 25 for a
                // valor of "25.00".
                item.FormasPagamento.Add(new Pagamento()
                {
                    Descricao = pagamento.forma_pagamento_nome,
                    ValorPago = pagamento.valor.ToDecimalSafe(),
                    ValorDigitado = pagamento.valor.ToDecimalSafe()
                });

                listaLancamentos.Add(item);
            }

            //4. Pagamentos Recebidos
            foreach (var recebimento in modeloBrivevo.recebimento)
            {
                // A receipt records valor_pago as the entry's ValorEntrada and also inside its
                // Pagamento. A receipt of "50.00" therefore puts 50 in ValorEntrada, ValorPago and
                // ValorDigitado.
                var item = new CaixaLancamento();
                item.Origem = EnumCaixaLancamentoOrigem.RECEBIMENTO;
                item.Tipo = recebimento.forma_pagamento_nome;
                item.FormasPagamento = new List<Pagamento>();
                item.ValorEntrada = recebimento.valor_pago.ToDecimalSafe();

                item.FormasPagamento.Add(new Pagamento()
                {
                    Descricao = recebimento.forma_pagamento_nome,
                    ValorPago = recebimento.valor_pago.ToDecimalSafe(),
                    ValorDigitado = recebimento.valor_pago.ToDecimalSafe()
                });

                listaLancamentos.Add(item);
            }

            //5. Cartoes
            foreach (var agrupado in modeloBrivevo.agrupado_bandeira)
            {
                // Card entries are all typed "CARTAO" and keep the brand only in the Pagamento's
                // Descricao and NomeCartao. FormasPagamento is still set, to an empty list.
                var item = new CaixaLancamento();
                item.SaldoCartao = new List<Pagamento>();

                item.Origem = EnumCaixaLancamentoOrigem.TOTALIZADOR_BANDEIRA_CARTAO;
                item.Tipo = "CARTAO";
                item.FormasPagamento = new List<Pagamento>();

                item.SaldoCartao.Add(new Pagamento()
                {
                    Descricao = agrupado.bandeira,
                    NomeCartao= agrupado.bandeira,
                    ValorPago = agrupado.valor.ToDecimalSafe(),
                    ValorDigitado = agrupado.valor.ToDecimalSafe()
                });

                listaLancamentos.Add(item);
            }

            return listaLancamentos;
        }

        /// <summary>
        /// Turns typed entries into CaixaRegistroDigitacao rows with the amount cast to double, the
        /// payment description and the register's data_caixa. A null list gives an empty list.
        /// </summary>
        private static List<CaixaRegistroDigitacao> GetDigitacao(List<FinanceiroGerenciamentoCaixaDigitacao> listaDigitacao, FinanceiroGerenciamentoCaixaData caixa)
        {
            var listaCaixaRegistro = new List<CaixaRegistroDigitacao>();
            if (listaDigitacao != null)
            {
                listaDigitacao.ForEach(e => listaCaixaRegistro.Add(new CaixaRegistroDigitacao()
                {
                    ValorInformado = (double)e.valor,
                    Pagamento = GetFormaPagamentoById(e.forma_pagamento_id),
                    Datas = caixa.data_caixa.ToDateTimeSafe()
                }));
            }
            return listaCaixaRegistro;
        }

        private static string GetFormaPagamentoById(int forma_pagamento_id)
        {
            // Builds one controller and runs one query per call. An ID with no match gives an
            // empty string.
            var controleFormaPagamento = new ControleFormaPagamento(StringConexaoFactory.GetDefaultStringConnectionLocal());
            var formaPagamento = controleFormaPagamento.BuscarById(forma_pagamento_id);
            if (formaPagamento != null)
                return formaPagamento.Descricao;
            else
                return string.Empty;
        }

        /// <summary>
        /// This lookup uses the local seller ID, unlike the BriveVoUsuarioID lookup in
        /// FinanceiroCaixaFuncoesToCaixaRegistro.
        /// </summary>
        private static string GetUsuarioById(int id)
        {
            // A seller not found by its local ID gives an empty name.
            var controleVendedor = new ControleVendedor(StringConexaoFactory.GetDefaultStringConnectionLocal());
            var vendedor = controleVendedor.BuscarById(id);
            if (vendedor != null)
                return vendedor.Nome;
            else
                return string.Empty;
        }
    }
}
