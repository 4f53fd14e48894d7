/*
 * Wraps one TotalizadorData object, not a list, through ModeloBaseSingle. The four sums diario,
 * sangria, suprimento and cancelamento are decimals, while the valor and valor_pago fields in the
 * three breakdown lists are strings and need parsing before any arithmetic.
 */
using System.Collections.Generic;

namespace IntegracaoBriveVo.API.Models.BriveVo.API
{
    public class Totalizador : ModeloBaseSingle<TotalizadorData> { }
    public class TotalizadorAgrupadoBandeira
    {
        public string valor { get; set; }
        public string bandeira { get; set; }
    }
    public class TotalizadorData
    {
        /// <summary>
        /// The three lists are not initialised here and stay null until assigned.
        /// </summary>
        public List<TotalizadorPagamento> forma_pagamento { get; set; }
        public decimal diario { get; set; }
        public decimal sangria { get; set; }
        public decimal suprimento { get; set; }
        public decimal cancelamento { get; set; }
        public List<TotalizadorAgrupadoBandeira> agrupado_bandeira { get; set; }
        public List<TotalizadorRecebimento> recebimento { get; set; }
    }
    public class TotalizadorPagamento
    {
        public string forma_pagamento_id { get; set; }
        public string forma_pagamento_nome { get; set; }
        public string valor { get; set; }
    }
    public class TotalizadorRecebimento
    {
        public string forma_pagamento_id { get; set; }
        public string forma_pagamento_nome { get; set; }
        public string valor_pago { get; set; }
    }
}
