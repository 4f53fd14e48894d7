/*
 * FinanceiroGerenciamentoCaixaData describes a cash session: its dates, turno, operator and user
 * ids, device id and timestamps. It also holds a list of FinanceiroGerenciamentoCaixaDigitacao
 * entries, each pairing a decimal valor with a caixa_funcoes_id and a forma_pagamento_id.
 */
using System.Collections.Generic;

namespace IntegracaoBriveVo.API.Models.BriveVo.API
{
    public class FinanceiroGerenciamentoCaixa : ModeloBase<FinanceiroGerenciamentoCaixaData>{}
    public class FinanceiroGerenciamentoCaixaData {
        public string data_caixa { get; set; }
        public string data_fechamento { get; set; }
        public string turno { get; set; }
        public int operador_id { get; set; }
        public int usuario_abertura_id { get; set; }
        public int usuario_fechamento_id { get; set; }
        public string api_device_id { get; set; }
        public string updated_at { get; set; }
        public string created_at { get; set; }
        /// <summary>
        /// Nullable, so an object can carry no id at all. With default Newtonsoft settings a null
        /// id is written as null, not 0.
        /// </summary>
        public int? id { get; set; }

        /// <summary>
        /// Null unless it is assigned or present in the JSON.
        /// </summary>
        public List<FinanceiroGerenciamentoCaixaDigitacao> digitacao { get; set; }

    }

    public class FinanceiroGerenciamentoCaixaDigitacao {
        public decimal valor { get; set; }
        public int caixa_funcoes_id { get; set; }
        public int forma_pagamento_id { get; set; }
    }

}
