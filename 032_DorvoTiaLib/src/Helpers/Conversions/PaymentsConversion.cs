/*
 * Builds an order-payment insert DTO from a local payment record and its receivable entry, copying
 * cheque, card, MF-e and receipt fields and formatting dates, installment labels and amounts.
 * ConvertContasReceberToPagamentoPedidoInsertDto is the entry point: it resolves the payment form
 * tag if it is missing, fills the DTO, then passes it to PolularInformacoesCartao. That step may
 * replace the payment code and picks a card from the supplied list through one of three lookups,
 * chosen by how the payment was integrated. Exceptions inside that step are caught, so the DTO
 * comes back with whatever was set before the failure.
 */
using DorvoTia.Lib.Helpers.Conversions.Util;
using DorvoTia.Lib.Models.Dtos.BriveVo.Pedido;
using Mireria.DataManager.Modelo;
using Mireria.DataManager.Util;
using System;
using System.Collections.Generic;
using System.Linq;

namespace DorvoTia.Lib.Helpers.Conversions
{
    public class PaymentsConversion
    {
        #region FORMAS_PAGAMENTO

        /// <summary>
        /// Substring searched in the local payment description; when it is found under code 99,
        /// TipoOutros gets the value below instead of OUTROS.
        /// </summary>
        private const string FORMA_PAGAMENTO_DUPLICATA_MIRERIA = "DUPLICATA";
        private const string FORMA_PAGAMENTO_DUPLICATA_BRIVEVO = "DUPLICATA";

        #endregion FORMAS_PAGAMENTO

        /// <summary>
        /// Mutates modeloBloquete by caching the resolved payment form in its Tag. parcelaAtual and
        /// totalParcelas are used only when the receivable has no Parcela of its own.
        /// </summary>
        public static PagamentoPedidoInsertDto ConvertContasReceberToPagamentoPedidoInsertDto(Pagamento modeloBloquete, ContasReceber modeloContasReceber, string parcelaAtual, string totalParcelas, List<Cartao> listaCartoes)
        {
            var modeloPagamento = new PagamentoPedidoInsertDto();
            // A missing Tag is looked up by description and stored back on the payment, so later
            // calls reuse it; the cast below requires the Tag to be a FormaPagamento.
            if (modeloBloquete.Tag == null)
            {
                modeloBloquete.Tag = GetTagPagamento(modeloBloquete.Descricao);
            }

            modeloPagamento.ApiCodigoPagamento = ((FormaPagamento)modeloBloquete.Tag).NFCe_tPag;

            modeloPagamento.ApiNomePagamento = modeloContasReceber.FormaVencimento;
            if (!string.IsNullOrEmpty(modeloContasReceber.ChequeAgencia))
            {
                modeloPagamento.ChequeAgencia = Convert.ToInt32(modeloContasReceber.ChequeAgencia);
            }

            modeloPagamento.ChequeBanco = modeloContasReceber.ChequeBanco;
            modeloPagamento.ChequeConta = modeloContasReceber.ChequeConta;
            modeloPagamento.ChequeEmitente = modeloContasReceber.ChequeEmitente;
            modeloPagamento.ChequeNumero = modeloContasReceber.ChequeNumero;
            modeloPagamento.cnpj_credenciadora_cartao = modeloBloquete.CNPJRedeAutorizadoraCartao;
            modeloPagamento.codigo_autorizacao_cartao = modeloBloquete.NumeroDocumento;
            modeloPagamento.nome_credenciadora_cartao = modeloBloquete.Rede;
            modeloPagamento.Parcelas = 1;
            // Skips both due dates when Vencimento is the default DateTime value, leaving the DTO
            // fields unset.
            if (modeloContasReceber.Vencimento != DateTime.Parse("01/01/0001 00:00:00"))
            {
                modeloPagamento.primeiro_vencimento = modeloContasReceber.Vencimento.ToDateSafeUSFormat();
                modeloPagamento.vencimento = modeloContasReceber.Vencimento.ToDateSafeUSFormat();
            }

            modeloPagamento.TipoBandeiraCartao = modeloContasReceber.Bandeira;
            modeloPagamento.TpIntegra = modeloBloquete.TpIntegra.ToString();

            modeloPagamento.recibo_nsu = modeloBloquete.NumeroDocumento;
            modeloPagamento.recibo_cv = modeloBloquete.NumeroDocumento;
            // Replaces the Bandeira assigned from the receivable above; the card lookup at the end
            // may replace it again with a catalogue id or 99.
            modeloPagamento.TipoBandeiraCartao = modeloBloquete.NomeCartao;
            modeloPagamento.ReciboValor = (float)modeloBloquete.ValorPago;
            modeloPagamento.ReciboValorParcela = (float)modeloBloquete.ValorPago;
            // Prefers SitefNomeBandeira and falls back to Bandeira only when it is null, so an
            // empty string is kept.
            modeloPagamento.recibo_nome_emissor = modeloBloquete.SitefNomeBandeira ?? modeloBloquete.Bandeira;
            modeloPagamento.TipoOutros = "OUTROS";

            modeloPagamento.mfe_bandeira_cartao = modeloBloquete.MFeBandeiraCartao;
            modeloPagamento.mfe_codigo_autorizacao_adquirente = modeloBloquete.MFeCodigoAutorizacaoAdquirente;
            modeloPagamento.mfe_instituicao_financeira = modeloBloquete.MFeInstituicaoFinanceira;
            modeloPagamento.mfe_codigo_nsu_adquirente = modeloBloquete.MFeCodigoNSUAdquirente;
            modeloPagamento.mfe_codigo_nsu_sefaz = modeloBloquete.MFeCodigoNSUSefaz;
            modeloPagamento.mfe_id_fechamento = modeloBloquete.MFeIDFechamento;
            modeloPagamento.MfeAutorizacaoOnline = modeloBloquete.MFeAutorizacaoOnline;
            // A POS id of 0 is sent as null rather than as the text 0.
            modeloPagamento.mfe_pos_id = modeloBloquete.MFePOSID == 0 ? null : modeloBloquete.MFePOSID.ToString();

            modeloPagamento.NumeroParcela = GetParcelaFormatada(modeloContasReceber.Parcela, totalParcelas, parcelaAtual);
            // Uses the code taken from the payment form tag. PolularInformacoesCartao runs
            // afterwards and may change ApiCodigoPagamento, but TipoOutros stays as decided here.
            if (modeloPagamento.ApiCodigoPagamento == "99" && modeloBloquete.Descricao.Contains(FORMA_PAGAMENTO_DUPLICATA_MIRERIA))
            {
                modeloPagamento.TipoOutros = FORMA_PAGAMENTO_DUPLICATA_BRIVEVO;
            }

            modeloPagamento.ValorPagamento = (float)modeloContasReceber.ValorParcela;
            // Rounds to two decimals through text: 10.456 formats as 10.46 and parses back to
            // 10.46f, while ValorPagamento keeps the unrounded value.
            modeloPagamento.ValorParcela = float.Parse(modeloContasReceber.ValorParcela.ToString("0.00"));
            modeloPagamento.ValorRecebido = (float)modeloContasReceber.ValorPago;
            modeloPagamento.CalcularVencimento = false;

            PolularInformacoesCartao(ref modeloPagamento, modeloBloquete, listaCartoes);

            return modeloPagamento;
        }

        /// <summary>
        /// A non-empty tpCred overrides the payment code: c in either case gives 03, anything else
        /// gives 04. The card lookup is chosen in priority order: a SitefNomeBandeira match by
        /// alias, else integration type 1 with a NomeCartao, else integration type 2. Otherwise no
        /// card fields change.
        /// </summary>
        public static void PolularInformacoesCartao(ref PagamentoPedidoInsertDto modeloPagamento, Pagamento modeloBloquete, List<Cartao> listaCartoes)
        {
            // Any exception from the lookups, such as one from a null card list, is discarded and
            // leaves the DTO partly filled.
            try
            {
                if (!string.IsNullOrEmpty(modeloBloquete.tpCred))
                {
                    if (modeloBloquete.tpCred.ToLower() == "c")
                    {
                        modeloPagamento.ApiCodigoPagamento = "03";
                    }
                    else
                    {
                        modeloPagamento.ApiCodigoPagamento = "04";
                    }
                }
                if (!string.IsNullOrEmpty(modeloBloquete.SitefNomeBandeira))
                {
                    PolularInformacoesCartaoSitef(ref modeloPagamento, modeloBloquete, listaCartoes);
                }
                else if (modeloBloquete.TpIntegra == 1 && !string.IsNullOrEmpty(modeloBloquete.NomeCartao))
                {
                    PolularInformacoesCartaoPayGo(ref modeloPagamento, modeloBloquete, listaCartoes);
                }
                else if (modeloBloquete.TpIntegra == 2)
                {
                    PolularInformacoesTEFOFF(ref modeloPagamento, modeloBloquete, listaCartoes);
                }
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Matches cards by AliasCartao against SitefNomeBandeira, ignoring case. Among the matches
        /// sorted by MaximoParcelas, the default is the lowest limit. If the sale has more than one
        /// installment, the smallest card allowing that many (and more than one) wins. For limits
        /// 1, 6 and 12, four installments pick 6, while one or thirteen installments pick 1. No
        /// match sets bandeira 99 and leaves CartaoId unset.
        /// </summary>
        private static void PolularInformacoesCartaoSitef(ref PagamentoPedidoInsertDto modeloPagamento, Pagamento modeloBloquete, List<Cartao> listaCartoes)
        {
            Cartao cartaoApi = null;

            var cartoesService = listaCartoes.Where(e => !string.IsNullOrEmpty(e.AliasCartao) && e.AliasCartao.ToLower() == modeloBloquete.SitefNomeBandeira.ToLower());
            if (cartoesService.Count() > 0)
            {
                cartoesService = cartoesService.OrderBy(e => e.MaximoParcelas).ToList();
                cartaoApi = cartoesService.FirstOrDefault();

                // Because the list is sorted, this only confirms the lowest-limit card when that
                // card allows at most one installment.
                if (cartoesService.Where(c => c.MaximoParcelas <= 1).Count() > 0)
                {
                    cartaoApi = cartoesService.Where(c => c.MaximoParcelas <= 1).First();
                }
                if (cartoesService.Where(c => c.MaximoParcelas > 1 && c.MaximoParcelas >= modeloBloquete.NumeroParcelas && modeloBloquete.NumeroParcelas > 1).Count() > 0)
                {
                    cartaoApi = cartoesService.OrderBy(h => h.MaximoParcelas).Where(c => c.MaximoParcelas > 1 && c.MaximoParcelas >= modeloBloquete.NumeroParcelas && modeloBloquete.NumeroParcelas > 1).First();
                }
            }
            if (cartaoApi != null)
            {
                modeloPagamento.TipoBandeiraCartao = cartaoApi.brivevo_bandeira_id;
                modeloPagamento.CartaoId = cartaoApi.ID;
            }
            else
            {
                modeloPagamento.TipoBandeiraCartao = "99";
            }
        }

        /// <summary>
        /// Same selection rule as the alias lookup, but it matches the card's Bandeira against
        /// NomeCartao; when NomeCartao is empty, nothing is changed.
        /// </summary>
        private static void PolularInformacoesCartaoPayGo(ref PagamentoPedidoInsertDto modeloPagamento, Pagamento modeloBloquete, List<Cartao> listaCartoes)
        {
            Cartao cartaoApi = null;
            if (!string.IsNullOrEmpty(modeloBloquete.NomeCartao))
            {
                var cartoesService = listaCartoes.Where(e => !string.IsNullOrEmpty(e.Bandeira) && e.Bandeira.ToLower() == modeloBloquete.NomeCartao.ToLower());
                if (cartoesService.Count() > 0)
                {
                    cartoesService = cartoesService.OrderBy(e => e.MaximoParcelas).ToList();
                    cartaoApi = cartoesService.FirstOrDefault();

                    if (cartoesService.Where(c => c.MaximoParcelas <= 1).Count() > 0)
                    {
                        cartaoApi = cartoesService.Where(c => c.MaximoParcelas <= 1).First();
                    }
                    if (cartoesService.Where(c => c.MaximoParcelas > 1 && c.MaximoParcelas >= modeloBloquete.NumeroParcelas && modeloBloquete.NumeroParcelas > 1).Count() > 0)
                    {
                        cartaoApi = cartoesService.OrderBy(h => h.MaximoParcelas).Where(c => c.MaximoParcelas > 1 && c.MaximoParcelas >= modeloBloquete.NumeroParcelas && modeloBloquete.NumeroParcelas > 1).First();
                    }
                }
                if (cartaoApi != null)
                {
                    modeloPagamento.TipoBandeiraCartao = cartaoApi.brivevo_bandeira_id;
                    modeloPagamento.CartaoId = cartaoApi.ID;
                }
                else
                {
                    modeloPagamento.TipoBandeiraCartao = "99";
                }
            }
        }

        /// <summary>
        /// Takes the first card whose Bandeira matches, ignoring installment limits. Cards with no
        /// Bandeira are skipped; a null NomeCartao throws, and the caller swallows it.
        /// </summary>
        private static void PolularInformacoesTEFOFF(ref PagamentoPedidoInsertDto modeloPagamento, Pagamento modeloBloquete, List<Cartao> listaCartoes)
        {
            Cartao cartao = null;
            if (listaCartoes.Where(e => !string.IsNullOrEmpty(e.Bandeira) && e.Bandeira.ToLower() == modeloBloquete.NomeCartao.ToLower()).Count() > 0)
            {
                cartao = listaCartoes.Where(e => !string.IsNullOrEmpty(e.Bandeira) && e.Bandeira.ToLower() == modeloBloquete.NomeCartao.ToLower()).First();
            }

            // Enables POS whether or not a card matched.
            modeloPagamento.PosHabilitar = true;
            if (cartao != null)
            {
                modeloPagamento.TipoBandeiraCartao = cartao.brivevo_bandeira_id;
                modeloPagamento.CartaoId = cartao.ID;
            }
            else
            {
                modeloPagamento.TipoBandeiraCartao = "99";
            }
        }

        /// <summary>
        /// Builds an NN/NN label. Without parcela it puts parcelaAtual over the total, so 1 and 3
        /// give 01/03, and it returns null when no total is given. A slashed value is split and
        /// trimmed, so " 2 / 10" gives 02/10, and any parts beyond the second are dropped. A bare
        /// value is repeated on both sides, so 2 gives 02/02.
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
                {
                    return null;
                }
            }
            if (parcela.Split('/').Count() > 1)
            {
                return parcela.Split('/')[0].Trim().PadLeft(2, '0') + "/" + parcela.Split('/')[1].Trim().PadLeft(2, '0');
            }
            else
            {
                return parcela.PadLeft(2, '0') + "/" + parcela.PadLeft(2, '0');
            }
        }

        /// <summary>
        /// Returns the first stored payment form whose Descricao equals the given text. First
        /// throws when nothing matches, and the conversion does not catch it.
        /// </summary>
        private static object GetTagPagamento(string descricao)
        {
            return ControleFactory<FormaPagamento>.GetLocal().BuscarByField("Descricao", descricao).First();
        }
    }
}
