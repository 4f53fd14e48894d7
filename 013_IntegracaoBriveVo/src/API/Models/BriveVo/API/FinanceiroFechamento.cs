/*
 * FinanceiroFechamentoData describes a closing record with user, payment method, operator and
 * device ids and string timestamps. FinanceiroFechamento wraps it through ModeloBase.
 */
using IntegracaoBriveVo.API.Models.BriveVo.API.V1.add;

namespace IntegracaoBriveVo.API.Models.BriveVo.API
{
    public class FinanceiroFechamento : ModeloBase<FinanceiroFechamentoData>{}
    public class FinanceiroFechamentoData {
        /// <summary>
        /// A string, while usuario_abertura_id is an int.
        /// </summary>
        public string usuario_fechamento_id { get; set; }
        public int forma_pagamento_id { get; set; }
        public int operador_id { get; set; }
        public int usuario_abertura_id { get; set; }
        public string api_device_id { get; set; }
        public string updated_at { get; set; }
        public string created_at { get; set; }
        public int id { get; set; }

    }

}
