using System.Collections.Generic;

namespace IntegracaoBriveVo.Models.BriveVo.API
{
    /// <summary>An item of an invoice read from api/nfenfce (NF.item).</summary>
    public class NFItem
    {
        public string codigo { get; set; }
        public string descricao { get; set; }
        public string ncm { get; set; }
        public string cfop { get; set; }
        public string unidade { get; set; }
        public string quantidade { get; set; }
        public string valor_unitario { get; set; }
        public string valor_total { get; set; }
    }

    /// <summary>The payments of an invoice (NF.formas_pagamento).</summary>
    public class NFCeFormasPagamento
    {
        public List<NFCeFormaPagamento> pagamentos { get; set; }
        public string troco { get; set; }
    }

    public class NFCeFormaPagamento
    {
        public string forma_pagamento { get; set; }
        public string valor { get; set; }
    }
}
