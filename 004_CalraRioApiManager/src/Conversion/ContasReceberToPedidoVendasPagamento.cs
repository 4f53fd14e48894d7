/*
 * Builds a sale-order payment insert record from a local payment (Pagamento) and its receivable
 * (ContasReceber). DoConversion copies fields from both sources, formats the installment label and
 * amounts, and then hands the record to PopularInformacoesCartao. That method picks one of three
 * card lookups from whichever payment fields are set and maps the matching Cartao to a brand id
 * and card id. The output record is the only state they share: it is passed by ref and overwritten
 * field by field, so later steps win. The payment's Tag is looked up on first use and stays stored
 * on that Pagamento object.
 */
using IntegracaoBriveVo.API.Models.BriveVo.API;
using Mireria.DataManager.Modelo;
using Mireria.DataManager.Util;
using CalraRio.ApiManager.Conversion.Util;
using System;
using System.Collections.Generic;
using System.Linq;

namespace CalraRio.ApiManager.Conversion
{
    /// <summary>
    /// All members are static, and the two constants below only decide tipo_outros for payments
    /// whose code is "99".
    /// </summary>
    public class ContasReceberToPedidoVendasPagamento
    {
        const string FORMA_PAGAMENTO_DUPLICATA_MIRERIA = "DUPLICATA";
        const string FORMA_PAGAMENTO_DUPLICATA_BRIVEVO = "DUPLICATA";

        /// <summary>
        /// The card list is only read by the card lookups at the end, and a failure inside them is
        /// swallowed; parcelaAtual and totalParcelas are only used when the receivable has no
        /// Parcela of its own.
        /// </summary>
        public static PedidoVendasPagamentoInsert DoConversion(Pagamento modeloBloquete, ContasReceber modeloContasReceber, string parcelaAtual, string totalParcelas, List<Cartao> listaCartoes)
        {
            PedidoVendasPagamentoInsert modeloPagamento = new PedidoVendasPagamentoInsert();

            // The lookup result is written back onto the input payment, so later conversions of
            // the same object skip the query; GetTagPagamento throws when no local form of payment
            // has this description.
            if (modeloBloquete.Tag == null)
                modeloBloquete.Tag = GetTagPagamento(modeloBloquete.Descricao);
            // The tag must be a FormaPagamento, or the cast throws; its NFCe_tPag is the starting
            // payment code, which the card pass may still replace with "03" or "04".
            modeloPagamento.api_codigo_pagamento = ((FormaPagamento)modeloBloquete.Tag).NFCe_tPag;

            modeloPagamento.api_nome_pagamento = modeloContasReceber.FormaVencimento;
            modeloPagamento.cheque_agencia = modeloContasReceber.ChequeAgencia;
            modeloPagamento.cheque_banco = modeloContasReceber.ChequeBanco;
            modeloPagamento.cheque_conta = modeloContasReceber.ChequeConta;
            modeloPagamento.cheque_emitente = modeloContasReceber.ChequeEmitente;
            modeloPagamento.cheque_numero = modeloContasReceber.ChequeNumero;
            modeloPagamento.cnpj_credenciadora_cartao = modeloBloquete.CNPJRedeAutorizadoraCartao;
            modeloPagamento.codigo_autorizacao_cartao = modeloBloquete.NumeroDocumento;
            modeloPagamento.nome_credenciadora_cartao = modeloBloquete.Rede;
            modeloPagamento.parcelas = 1;
            // The unset value of a DateTime is 01/01/0001, which reads the same in day-first and
            // month-first order, so both due-date fields stay unset for a receivable without a due
            // date.
            if (modeloContasReceber.Vencimento != DateTime.Parse("01/01/0001 00:00:00"))
            {
                modeloPagamento.primeiro_vencimento = DateUtils.ToDateSafeUSFormat(modeloContasReceber.Vencimento, default(DateTime));
                modeloPagamento.vencimento = DateUtils.ToDateSafeUSFormat(modeloContasReceber.Vencimento, default(DateTime));
            }
            modeloPagamento.tipo_bandeira_cartao = modeloContasReceber.Bandeira;
            modeloPagamento.tp_integra = modeloBloquete.TpIntegra.ToString();

            // These assignments overwrite three fields set above, so tipo_bandeira_cartao ends as
            // NomeCartao and the authorization code as NumeroDocumento unless a card lookup
            // replaces them.
            modeloPagamento.recibo_nsu = modeloBloquete.NumeroDocumento;
            modeloPagamento.recibo_cv = modeloBloquete.NumeroDocumento;
            modeloPagamento.cnpj_credenciadora_cartao = modeloBloquete.CNPJRedeAutorizadoraCartao;
            modeloPagamento.tipo_bandeira_cartao = modeloBloquete.NomeCartao;
            modeloPagamento.codigo_autorizacao_cartao = modeloBloquete.NumeroDocumento;
            modeloPagamento.recibo_valor = modeloBloquete.ValorPago;
            modeloPagamento.recibo_valor_parcela = modeloBloquete.ValorPago;
            // A non-null SitefNomeBandeira wins as issuer name; otherwise Bandeira is used.
            modeloPagamento.recibo_nome_emissor = modeloBloquete.SitefNomeBandeira ?? modeloBloquete.Bandeira;
            modeloPagamento.tipo_outros = "OUTROS";

            modeloPagamento.mfe_bandeira_cartao = modeloBloquete.MFeBandeiraCartao;
            modeloPagamento.mfe_codigo_autorizacao_adquirente = modeloBloquete.MFeCodigoAutorizacaoAdquirente;
            modeloPagamento.mfe_instituicao_financeira = modeloBloquete.MFeInstituicaoFinanceira;
            modeloPagamento.mfe_codigo_nsu_adquirente = modeloBloquete.MFeCodigoNSUAdquirente;
            modeloPagamento.mfe_codigo_nsu_sefaz = modeloBloquete.MFeCodigoNSUSefaz;
            modeloPagamento.mfe_id_fechamento = modeloBloquete.MFeIDFechamento;
            modeloPagamento.mfe_autorizacao_online = modeloBloquete.MFeAutorizacaoOnline;

            // A POS id of zero means none and is sent as null instead of "0".
            modeloPagamento.mfe_pos_id = modeloBloquete.MFePOSID == 0 ? null : modeloBloquete.MFePOSID.ToString();

            modeloPagamento.numero_parcela = GetParcelaFormatada(modeloContasReceber.Parcela, totalParcelas, parcelaAtual);

            // Only for code "99" is the description checked: a description containing "DUPLICATA"
            // turns tipo_outros from "OUTROS" into "DUPLICATA"; a null description throws here.
            if (modeloPagamento.api_codigo_pagamento == "99")
                if (modeloBloquete.Descricao.Contains(FORMA_PAGAMENTO_DUPLICATA_MIRERIA))
                    modeloPagamento.tipo_outros = FORMA_PAGAMENTO_DUPLICATA_BRIVEVO;

            modeloPagamento.valor_pagamento = modeloContasReceber.ValorParcela;
            // The installment value is rounded to two places by formatting and reparsing in the
            // same culture, for example 12.3456 becomes 12.35.
            modeloPagamento.valor_parcela = decimal.Parse(modeloContasReceber.ValorParcela.ToString("0.00"));
            modeloPagamento.valor_recebido = modeloContasReceber.ValorPago;
            modeloPagamento.calcular_vencimento = false;

            // This runs last so the card pass can override the payment code and the brand set
            // above.
            PopularInformacoesCartao(ref modeloPagamento, modeloBloquete, listaCartoes);

            return modeloPagamento;
        }

        /// <summary>
        /// The credit-type code is applied first and kept whichever branch follows; at most one
        /// lookup runs, in this order: Sitef when SitefNomeBandeira is set, PayGo when TpIntegra is
        /// 1 and NomeCartao is set, TEF OFF when TpIntegra is 2.
        /// </summary>
        private static void PopularInformacoesCartao(ref PedidoVendasPagamentoInsert modeloPagamento, Pagamento modeloBloquete, List<Cartao> listaCartoes)
        {
            // Any exception, such as a null card list, is swallowed, leaving the record as filled
            // so far.
            try
            {
                if (!string.IsNullOrEmpty(modeloBloquete.tpCred))
                {
                    // A tpCred of "c" in any case gives code "03"; any other non-empty value gives
                    // "04".
                    if (modeloBloquete.tpCred.ToLower() == "c")
                    {
                        modeloPagamento.api_codigo_pagamento = "03";
                    }
                    else
                    {
                        modeloPagamento.api_codigo_pagamento = "04";
                    }
                }
                if (!string.IsNullOrEmpty(modeloBloquete.SitefNomeBandeira))
                {
                    PopularInformacoesCartaoSitef(ref modeloPagamento, modeloBloquete, listaCartoes); return;
                }
                else
                {
                    if (modeloBloquete.TpIntegra == 1)
                    {
                        if (!string.IsNullOrEmpty(modeloBloquete.NomeCartao))
                        {
                            PopularInformacoesCartaoPayGo(ref modeloPagamento, modeloBloquete, listaCartoes); return;
                        }
                    }
                    if (modeloBloquete.TpIntegra == 2)
                    {
                        PopularInformacoesTEFOFF(ref modeloPagamento, modeloBloquete, listaCartoes); return;
                    }
                }
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Cards are matched by AliasCartao against the Sitef brand name, ignoring case, and the
        /// first match becomes the starting choice.
        /// </summary>
        private static void PopularInformacoesCartaoSitef(ref PedidoVendasPagamentoInsert modeloPagamento, Pagamento modeloBloquete, List<Cartao> listaCartoes)
        {
            Cartao modeloCartao = null;

            var listaCartoesValidos = listaCartoes.Where(e => !string.IsNullOrEmpty(e.AliasCartao) && e.AliasCartao.ToLower() == modeloBloquete.SitefNomeBandeira.ToLower());

            if (listaCartoesValidos.Count() > 0)
            {
                // After sorting by MaximoParcelas the choice is refined twice. First the lowest
                // card allowing at most one installment is taken. Then, when the payment has more
                // than one installment, the lowest card with MaximoParcelas of at least
                // NumeroParcelas is taken instead. With cards allowing 1, 6 and 12: 3 installments
                // pick 6, 1 installment picks 1, and 20 installments keep 1.
                listaCartoesValidos = listaCartoesValidos.OrderBy(e => e.MaximoParcelas).ToList();
                modeloCartao = listaCartoesValidos.FirstOrDefault();
                if (listaCartoesValidos.Where(c => c.MaximoParcelas <= 1).Count() > 0)
                    modeloCartao = listaCartoesValidos.Where(c => c.MaximoParcelas <= 1).First();
                if (listaCartoesValidos.Where(c => c.MaximoParcelas > 1 && c.MaximoParcelas >= modeloBloquete.NumeroParcelas && modeloBloquete.NumeroParcelas > 1).Count() > 0)
                    modeloCartao = listaCartoesValidos.OrderBy(h => h.MaximoParcelas).Where(c => c.MaximoParcelas > 1 && c.MaximoParcelas >= modeloBloquete.NumeroParcelas && modeloBloquete.NumeroParcelas > 1).First();
            }

            // Without a match the brand falls back to "99" and cartao_id keeps its earlier value.
            if (modeloCartao != null)
            {
                modeloPagamento.tipo_bandeira_cartao = modeloCartao.brivevo_bandeira_id;
                modeloPagamento.cartao_id = modeloCartao.ID.ToString();
            }
            else
            {
                modeloPagamento.tipo_bandeira_cartao = "99";
            }
        }

        /// <summary>
        /// Uses the same selection as the Sitef lookup, but it matches Bandeira against NomeCartao
        /// and does nothing when NomeCartao is empty.
        /// </summary>
        private static void PopularInformacoesCartaoPayGo(ref PedidoVendasPagamentoInsert modeloPagamento, Pagamento modeloBloquete, List<Cartao> listaCartoes)
        {
            Cartao modeloCartao = null;
            if (!string.IsNullOrEmpty(modeloBloquete.NomeCartao))
            {
                var listaCartoesValidos = listaCartoes.Where(e => !string.IsNullOrEmpty(e.Bandeira) && e.Bandeira.ToLower() == modeloBloquete.NomeCartao.ToLower());
                if (listaCartoesValidos.Count() > 0)
                {
                    listaCartoesValidos = listaCartoesValidos.OrderBy(e => e.MaximoParcelas).ToList();
                    modeloCartao = listaCartoesValidos.FirstOrDefault();
                    if (listaCartoesValidos.Where(c => c.MaximoParcelas <= 1).Count() > 0)
                        modeloCartao = listaCartoesValidos.Where(c => c.MaximoParcelas <= 1).First();
                    if (listaCartoesValidos.Where(c => c.MaximoParcelas > 1 && c.MaximoParcelas >= modeloBloquete.NumeroParcelas && modeloBloquete.NumeroParcelas > 1).Count() > 0)
                        modeloCartao = listaCartoesValidos.OrderBy(h => h.MaximoParcelas).Where(c => c.MaximoParcelas > 1 && c.MaximoParcelas >= modeloBloquete.NumeroParcelas && modeloBloquete.NumeroParcelas > 1).First();
                }

                if (modeloCartao != null)
                {
                    modeloPagamento.tipo_bandeira_cartao = modeloCartao.brivevo_bandeira_id;
                    modeloPagamento.cartao_id = modeloCartao.ID.ToString();
                }
                else
                {
                    modeloPagamento.tipo_bandeira_cartao = "99";
                }
            }
        }

        /// <summary>
        /// Takes the first card whose Bandeira equals NomeCartao, ignoring installments; cards
        /// with no Bandeira are skipped, and a null NomeCartao throws here and is caught by the caller.
        /// </summary>
        private static void PopularInformacoesTEFOFF(ref PedidoVendasPagamentoInsert modeloPagamento, Pagamento modeloBloquete, List<Cartao> listaCartoes)
        {
            Cartao modeloCartao = null;
            // The POS flag is set before the lookup, so it stays true even when no card matches.
            modeloPagamento.pos_habilitar = true;
            if (listaCartoes.Where(e => !string.IsNullOrEmpty(e.Bandeira) && e.Bandeira.ToLower() == modeloBloquete.NomeCartao.ToLower()).Count() > 0)
                modeloCartao = listaCartoes.Where(e => !string.IsNullOrEmpty(e.Bandeira) && e.Bandeira.ToLower() == modeloBloquete.NomeCartao.ToLower()).First();

            if (modeloCartao != null)
            {
                modeloPagamento.tipo_bandeira_cartao = modeloCartao.brivevo_bandeira_id;
                modeloPagamento.cartao_id = modeloCartao.ID.ToString();
            }
            else
            {
                modeloPagamento.tipo_bandeira_cartao = "99";
            }
        }

        /// <summary>
        /// For example, parcela "1 / 3" gives "01/03", and parcela "2" with no slash is used for
        /// both sides, giving "02/02". An empty parcela with total "3" and current "1" gives
        /// "01/03", and it gives null when the total is empty as well; parcelaAtual must then be
        /// non-null.
        /// </summary>
        private static string GetParcelaFormatada(string parcela, string quantidadeParcelaBloquete, string parcelaAtual)
        {
            if (string.IsNullOrEmpty(parcela))
            {
                if (!string.IsNullOrEmpty(quantidadeParcelaBloquete))
                {
                    return parcelaAtual.PadLeft(2, '0') + "/" + quantidadeParcelaBloquete.PadLeft(2, '0');
                }
                else
                    return null;
            }
            else
                if (parcela.Split('/').Count() > 1)
                return parcela.Split('/')[0].Trim().PadLeft(2, '0') + "/" + parcela.Split('/')[1].Trim().PadLeft(2, '0');
            else
                return parcela.PadLeft(2, '0') + "/" + parcela.PadLeft(2, '0');
        }

        /// <summary>
        /// Queries the local forms of payment for the one whose Descricao equals the text and
        /// returns the first; it throws when none matches.
        /// </summary>
        static object GetTagPagamento(string descricao)
        {
            return Mireria.DataManager.Util.ControleFactory<FormaPagamento>.GetLocal().BuscarByField("Descricao", descricao).First();
        }
    }
}
