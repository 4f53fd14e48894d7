/*
 * Builds a FinanceiroRecebimentoAdd request from a Recebimento by copying each field to the field
 * of the same name. Card details are copied only when the source carries a cartao; they go field
 * by field into a new FinanceiroRecebimentoDadosCartao. Without a cartao, dados_cartao keeps
 * whatever FinanceiroRecebimentoAdd gives it. No value is parsed or checked, so an empty or
 * missing field passes through unchanged.
 */
using IntegracaoBriveVo.API.Models.BriveVo.API;
using CalraRio.ApiManager.Model;

namespace CalraRio.ApiManager.Conversion
{
    public class RecebimentoToLancamentoRecebimentoAdd
    {
        public static FinanceiroRecebimentoAdd DoConversion(Recebimento modeloOrigem)
        {
            var destino = new FinanceiroRecebimentoAdd();
            destino.ids = modeloOrigem.ids;
            destino.forma_pagamento_id = modeloOrigem.forma_pagamento_id;
            destino.api_codigo_pagamento = modeloOrigem.api_codigo_pagamento;
            destino.api_nome_pagamento = modeloOrigem.api_nome_pagamento;
            destino.observacao = modeloOrigem.observacao;
            destino.usuario_lancamento_id = modeloOrigem.usuario_lancamento_id;
            destino.valor = modeloOrigem.valor;
            // A null caixa_funcoes_id stays null; any other value is converted to long? for the
            // destination.
            destino.caixa_funcoes_id = modeloOrigem.caixa_funcoes_id == null ? null : (long?)modeloOrigem.caixa_funcoes_id;

            // A null cartao skips the whole block, so none of the card fields are read.
            if (modeloOrigem.cartao != null)
            {
                // Every card field, from authorization code and receipt data to instalment values
                // and cartao_id, is copied one to one with no conversion.
                destino.dados_cartao = new FinanceiroRecebimentoDadosCartao
                {
                    api_codigo_pagamento = modeloOrigem.cartao.api_codigo_pagamento,
                    api_nome_pagamento = modeloOrigem.cartao.api_nome_pagamento,
                    cnpj_credenciadora_cartao = modeloOrigem.cartao.cnpj_credenciadora_cartao,
                    codigo_autorizacao_cartao = modeloOrigem.cartao.codigo_autorizacao_cartao,
                    parcelas = modeloOrigem.cartao.parcelas,
                    primeiro_vencimento = modeloOrigem.cartao.primeiro_vencimento,
                    recibo_autorizacao = modeloOrigem.cartao.recibo_autorizacao,
                    recibo_bin = modeloOrigem.cartao.recibo_bin,
                    recibo_nome_emissor = modeloOrigem.cartao.recibo_nome_emissor,
                    recibo_nsu = modeloOrigem.cartao.recibo_nsu,
                    recibo_numero_terminal = modeloOrigem.cartao.recibo_numero_terminal,
                    recibo_parcelas = modeloOrigem.cartao.recibo_parcelas,
                    recibo_tipo_operacao = modeloOrigem.cartao.recibo_tipo_operacao,
                    recibo_valor = modeloOrigem.cartao.recibo_valor,
                    valor_pagamento = modeloOrigem.cartao.valor_pagamento,
                    recibo_valor_parcela = modeloOrigem.cartao.recibo_valor_parcela,
                    tipo_bandeira_cartao = modeloOrigem.cartao.tipo_bandeira_cartao,
                    tipo_integracao_cartao = modeloOrigem.cartao.tipo_integracao_cartao,
                    tipo_outros = modeloOrigem.cartao.tipo_outros,
                    valor_parcela = modeloOrigem.cartao.valor_parcela,
                    valor_recebido = modeloOrigem.cartao.valor_recebido,
                    cartao_id = modeloOrigem.cartao.cartao_id
                };
            }

            return destino;
        }
    }
}
