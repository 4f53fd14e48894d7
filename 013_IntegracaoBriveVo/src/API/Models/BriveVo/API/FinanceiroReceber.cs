/*
 * FinanceiroReceber is a flat receivable instalment record. It holds identifiers, document and
 * instalment labels, supplier and client, due date, category and account, amounts and payment
 * status. Amounts are decimals and vencimento is a DateTime, so the JSON must carry values those
 * types accept.
 */
using System;
using Newtonsoft.Json;
namespace IntegracaoBriveVo.API.Models.BriveVo.API
{
    public class FinanceiroReceber
    {
        public int id { get; set; }

        public int financeiro_parcela_id { get; set; }

        public decimal valor { get; set; }

        public string documento { get; set; }

        public string parcela { get; set; }

        public string forma_pagamento_id { get; set; }

        public string historico { get; set; }

        /// <summary>
        /// Nullable, so a record with no supplier keeps null. cliente_id is not nullable and reads
        /// 0 when it is missing.
        /// </summary>
        public int? fornecedor_id { get; set; }

        public string fornecedor { get; set; }

        public int cliente_id { get; set; }

        public string cliente_nome { get; set; }

        /// <summary>
        /// DateTime.MinValue when the key is absent.
        /// </summary>
        public DateTime vencimento { get; set; }

        public string origem { get; set; }

        public int categoria_id { get; set; }
        public string categoria_tag { get; set; }
        public string categoria_nome { get; set; }

        public int? conta_id { get; set; }
        public string conta_nome { get; set; }
        public decimal valor_parcela { get; set; }
        public decimal valor_pago { get; set; }
        public decimal acrescimo { get; set; }
        public decimal desconto { get; set; }

        /// <summary>
        /// pago, status and cancelada are separate fields, and nothing here keeps them consistent.
        /// </summary>
        public bool pago { get; set; }
        public string status { get; set; }
        public bool cancelada { get; set; }
        public decimal valor_a_receber { get; set; }
        public decimal valor_vencido { get; set; }
    }
}
